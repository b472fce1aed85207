' Lists parties or brokers whose unpaid bills are older than a chosen number of days, builds one
' reminder text per row, and sends the checked rows as SMS one at a time. xShow lays out the grid
' columns and shows the form. Loading runs LoadSMSData, which queries through _Services on the
' shared _CONN, fills FLX and calls GenerateMessage for each row. MEMEDIT shows the current row's
' text, and the update button writes edited text back into the grid. Sending walks the checked
' rows through the SMS class and records OK or ERROR per row; the connection opened in New is
' closed by CloseMe when the form closes.
Option Explicit On

Imports System.IO
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core

Public Class xtraBillDueSMS
#Region " Declare "
    ''' <summary>
    ''' Supplies the connection string, query execution and grid styling used below.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection, opened in New and shared by the bill query, mobile updates and every SMS
    ''' send until CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Used to save a mobile number edited in the grid.
    ''' </summary>
    Private _Messaging As ManageMessages


    Public ReadOnly Property COMMPorts() As Array
        Get
            ' Mono on Linux lists the serial ports as /dev/ttyS0, /dev/ttyS1...: COM1, COM2... as a modem's AttachedTo names them.
            Return Array.ConvertAll(IO.Ports.SerialPort.GetPortNames(), Function(p) If(p.StartsWith("/dev/ttyS"), "COM" & (Val(p.Substring(9)) + 1), p))
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when no matching serial port is found or the registry lookup fails.
    ''' </summary>
    Public ReadOnly Property ModemPort(Optional ByVal pModemName As String = "") As Integer
        Get
            Return GetModemPort(pModemName)
        End Get
    End Property
    Public ReadOnly Property ModemName() As String
        Get
            Return GetModemName()
        End Get
    End Property
    ''' <summary>
    ''' Port, baud rate and timeout that SendSMS passes when it opens the GSM connection.
    ''' </summary>
    Private _Port As Integer
    Private _baudRate As Integer
    Private _timeOut As Integer

#End Region
#Region " Gsm Modem GetProperies "
    ''' <summary>
    ''' Always yields 9600; the empty Try adds no other path.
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
    ''' Always yields 500.
    ''' </summary>
    Private Function GetTimeOut() As Integer
        GetTimeOut = 500
        Try
        Catch ex As Exception
            GetTimeOut = 500
        End Try
    End Function
    ''' <summary>
    ''' Always yields 1.
    ''' </summary>
    Private Function GetSendTimes() As Integer
        GetSendTimes = 1
        Try
        Catch ex As Exception
            GetSendTimes = 1
        End Try
    End Function
    ''' <summary>
    ''' Always yields False.
    ''' </summary>
    Private Function GetReqImDisplay() As Boolean
        GetReqImDisplay = False
        Try
            GetReqImDisplay = False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Always yields False.
    ''' </summary>
    Private Function UseUnicode() As Boolean
        UseUnicode = False
        Try
        Catch ex As Exception
            UseUnicode = False
        End Try
    End Function
#End Region

#Region "GSM Modem Related Functions"
    ''' <summary>
    ''' Returns the number of the last port listed under the fixed registry class key whose
    ''' AttachedTo value is one of COMMPorts, optionally only where Model matches pModemName
    ''' ignoring case. For example, AttachedTo "COM3" gives 3. A missing key or a port name without
    ''' the COM form raises an exception, which shows a message and returns 0.
    ''' </summary>
    Private Function GetModemPort(Optional ByVal pModemName As String = "") As Integer
        Dim pPorts As Array
        GetModemPort = 0
        Try
            pPorts = COMMPorts
            If IsNothing(pPorts) = False Then
                Dim rRegKey As Microsoft.Win32.RegistryKey
                rRegKey = Microsoft.Win32.Registry.LocalMachine
                rRegKey = rRegKey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")
                Dim strResult As String
                Dim intPos As Integer = 0
                Dim strSubKeyNames() As String = rRegKey.GetSubKeyNames
                Dim arrResult(strSubKeyNames.Length - 1) As String
                Dim stAttachTo As String = Nothing
                Dim stModel As String = Nothing
                For Each strResult In strSubKeyNames
                    rRegKey.Close()
                    ' The scan ends at the first subkey named Properties, so subkeys enumerated
                    ' after it are never read.
                    If strResult.ToUpper = "PROPERTIES" Then Exit For
                    rRegKey = Microsoft.Win32.Registry.LocalMachine
                    rRegKey = rRegKey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}\" + strResult)
                    stAttachTo = Convert.ToString(rRegKey.GetValue("AttachedTo"))
                    stModel = Convert.ToString(rRegKey.GetValue("Model"))
                    ' No Exit For after a match, so a later matching subkey overwrites an earlier
                    ' one.
                    If Array.IndexOf(pPorts, stAttachTo) >= 0 Then
                        If pModemName.Trim.Length > 0 Then
                            If stModel.ToUpper = pModemName.ToUpper Then
                                GetModemPort = CInt(stAttachTo.Replace("COM", ""))
                            End If
                        Else
                            GetModemPort = CInt(stAttachTo.Replace("COM", ""))
                        End If
                    End If
                Next
                rRegKey.Close()
            End If
        Catch ex As Exception
            GetModemPort = 0
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemPort]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pPorts = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same registry scan as GetModemPort but with no name filter; returns the Model of the last
    ''' subkey attached to a present port, or an empty string.
    ''' </summary>
    Private Function GetModemName() As String
        Dim pPorts As Array
        GetModemName = ""
        Dim rResult As String = ""
        Try
            pPorts = COMMPorts
            If IsNothing(pPorts) = False Then
                Dim rRegKey As Microsoft.Win32.RegistryKey
                rRegKey = Microsoft.Win32.Registry.LocalMachine
                rRegKey = rRegKey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")
                Dim strResult As String
                Dim intPos As Integer = 0
                Dim strSubKeyNames() As String = rRegKey.GetSubKeyNames
                Dim arrResult(strSubKeyNames.Length - 1) As String
                Dim stAttachTo As String = Nothing
                Dim stModel As String = Nothing
                For Each strResult In strSubKeyNames
                    rRegKey.Close()
                    If strResult.ToUpper = "PROPERTIES" Then Exit For
                    rRegKey = Microsoft.Win32.Registry.LocalMachine
                    rRegKey = rRegKey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}\" + strResult)
                    stAttachTo = Convert.ToString(rRegKey.GetValue("AttachedTo"))
                    stModel = Convert.ToString(rRegKey.GetValue("Model"))
                    If Array.IndexOf(pPorts, stAttachTo) >= 0 Then
                        GetModemName = stModel
                    End If
                Next
                rRegKey.Close()
            End If
        Catch ex As Exception
            GetModemName = ""
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemName]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pPorts = Nothing
        End Try
    End Function

#End Region

#Region " New(), "
    ''' <summary>
    ''' If the connection fails to open, the error is shown and the form is still built, so later
    ''' queries run on a closed connection.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()

        _Services = New RaldaDor.Services.Fetch(databasename)
        _Messaging = New ManageMessages
        _CONN = New MySqlConnection(_Services.GetConnectionString)

        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
#End Region

#Region " CloseMe(), "


    ''' <summary>
    ''' Stops the timer and drops service references before disposing. The connection is closed in
    ''' Finally so it is released even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            TMR.Enabled = False
            _Messaging = Nothing
            _Services = Nothing

            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

#End Region
#Region " LoadData()"
    ''' <summary>
    ''' Rebuilds the grid from the bill query for the current recipient mode and due-day count, and
    ''' turns on the send button when at least one row was auto-checked.
    ''' </summary>
    Private Sub LoadSMSData()
        Dim dt As New Data.DataTable
        Dim sql As String = ""
        Dim srno As Integer = 0
        Try

            PBAR.EditValue = 0

            ' Index 1 groups by broker, 2 groups by party and adds the broker; 0 or any other
            ' index groups by party alone. Every mode counts only bills with MenuType 200–299, Upd
            ' '0', and an age in days of at least the due-day value.
            Select Case CMB_SENDTO.SelectedIndex
                Case 1 ' Broker
                    sql = "SELECT ifnull(ACCOUNTMASTER.TrnasID,0) AS ID,ACCOUNTMASTER.AcName AS PARTY,ACCOUNTMASTER.CityName AS CITY, ACCOUNTMASTER.mobile AS MOBNO,COUNT(BILLMASTER.TrnasID) AS BILLS,(SUM(BILLMASTER.NetAmount)+SUM(BILLMASTER.TOT_AL))-SUM(BILLMASTER.RG_PAID)-SUM(BILLMASTER.RecPayAmount) AS AMT, IFNULL(COMPANYMASTER.GROUPNAME,SPACE(1)) AS CONAME,BILLMASTER.CoID AS COMPANYID" &
                                         " FROM BILLMASTER LEFT JOIN ACCOUNTMASTER ON (accountmaster.TrnasID=BILLMASTER.BrokerCode) LEFT JOIN COMPANYMASTER ON (COMPANYMASTER.TrnasID=BILLMASTER.CoID)" &
                                         " WHERE (BILLMASTER.MenuType BETWEEN 200 AND 299) AND (BILLMASTER.Upd='0') AND (DATEDIFF(NOW(),BILLMASTER.`BillDate`)>=" & Val(TXT_DUEDAY.Text) & ") GROUP BY BILLMASTER.BrokerCode having ID>0 ORDER BY accountmaster.AcName;"
                ' PARTY becomes "Party/Broker (Broker)" and MOBNO joins both numbers with a comma.
                ' Val reads only the leading party number, so a row whose party mobile is blank
                ' stays unchecked.
                Case 2 ' Party & Broker
                    sql = "SELECT ifnull(ACCOUNTMASTER.TrnasID,0) AS ID,CONCAT(ACCOUNTMASTER.AcName,'/',IFNULL(BRK.AcName,SPACE(1)),' (Broker)') AS PARTY,ACCOUNTMASTER.CityName AS CITY, concat(ACCOUNTMASTER.mobile,',',ifnull(BRK.mobile,space(1))) AS MOBNO,COUNT(BILLMASTER.TrnasID) AS BILLS,(SUM(BILLMASTER.NetAmount)+SUM(BILLMASTER.TOT_AL))-SUM(BILLMASTER.RG_PAID)-SUM(BILLMASTER.RecPayAmount) AS AMT, IFNULL(COMPANYMASTER.GROUPNAME,SPACE(1)) AS CONAME,BILLMASTER.CoID AS COMPANYID" &
                                         " FROM BILLMASTER LEFT JOIN ACCOUNTMASTER ON (accountmaster.TrnasID=BILLMASTER.AcTrnasID) LEFT JOIN ACCOUNTMASTER BRK ON (BRK.TrnasID=BILLMASTER.BrokerCode) LEFT JOIN COMPANYMASTER ON (COMPANYMASTER.TrnasID=BILLMASTER.CoID)" &
                                         " WHERE (BILLMASTER.MenuType BETWEEN 200 AND 299) AND (BILLMASTER.Upd='0') AND (DATEDIFF(NOW(),BILLMASTER.`BillDate`)>=" & Val(TXT_DUEDAY.Text) & ") GROUP BY BILLMASTER.AcTrnasID having ID>0 ORDER BY accountmaster.AcName;"
                Case Else
                    ' AMT is (NetAmount + TOT_AL) − RG_PAID − RecPayAmount summed over the group;
                    ' for example 1000 + 50 − 0 − 200 gives 850.
                    sql = "SELECT ifnull(ACCOUNTMASTER.TrnasID,0) AS ID,ACCOUNTMASTER.AcName AS PARTY,ACCOUNTMASTER.CityName AS CITY, ACCOUNTMASTER.mobile AS MOBNO,COUNT(BILLMASTER.TrnasID) AS BILLS,(SUM(BILLMASTER.NetAmount)+SUM(BILLMASTER.TOT_AL))-SUM(BILLMASTER.RG_PAID)-SUM(BILLMASTER.RecPayAmount) AS AMT, IFNULL(COMPANYMASTER.GROUPNAME,SPACE(1)) AS CONAME,BILLMASTER.CoID AS COMPANYID" &
                                         " FROM BILLMASTER LEFT JOIN ACCOUNTMASTER ON (accountmaster.TrnasID=BILLMASTER.AcTrnasID) LEFT JOIN COMPANYMASTER ON (COMPANYMASTER.TrnasID=BILLMASTER.CoID)" &
                                         " WHERE (BILLMASTER.MenuType BETWEEN 200 AND 299) AND (BILLMASTER.Upd='0') AND (DATEDIFF(NOW(),BILLMASTER.`BillDate`)>=" & Val(TXT_DUEDAY.Text) & ") GROUP BY BILLMASTER.AcTrnasID having ID>0 ORDER BY accountmaster.AcName;"
            End Select

            dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)

            PBAR.Properties.Maximum = dt.Rows.Count

            With FLX
                ' Sized as one header row plus one per result; HAVING ID>0 means every result row
                ' passes the ID check below, so no rows stay blank.
                .Rows.Count = dt.Rows.Count + 1
                .BeginUpdate()
                For Each dRow As DataRow In dt.Rows
                    If Val(dRow.Item("ID")) > 0 Then
                        srno += 1
                        ' Two-digit serial: 7 shows as "07", 123 as "123".
                        .Item(srno, _fcols.SRNO) = srno.ToString("00")
                        .Item(srno, _fcols.ID) = dRow.Item("ID")

                        ' Rows with a numeric mobile start checked; a blank or non-numeric mobile
                        ' leaves the row unchecked so it is skipped when sending.
                        If Val(dRow.Item("MOBNO")) > 0 Then
                            .SetCellCheck(srno, _fcols.SEL, CheckEnum.Checked)
                            BTN_OK.Enabled = True
                        Else
                            .SetCellCheck(srno, _fcols.SEL, CheckEnum.Unchecked)
                        End If

                        .Item(srno, _fcols.PARTY) = dRow.Item("PARTY")
                        .Item(srno, _fcols.CITY) = dRow.Item("CITY")
                        .Item(srno, _fcols.MOBNO) = dRow.Item("MOBNO")
                        .Item(srno, _fcols.COMPANY) = dRow.Item("CONAME")
                        .Item(srno, _fcols.COMPANY_ID) = dRow.Item("COMPANYID")
                        .Item(srno, _fcols.MSG) = GenerateMessage(dRow.Item("PARTY"), dRow.Item("CITY"), dRow.Item("BILLS"), dRow.Item("AMT"), dRow.Item("CONAME"), dRow.Item("AMT"))

                        .Item(srno, _fcols.STATUS) = ""
                        PBAR.EditValue = srno
                        ' Keeps the cursor on row 1 so AfterRowColChange shows row 1's message in
                        ' MEMEDIT.
                        FLX.Row = 1
                        ' Lets the progress bar and grid repaint during a long load.
                        Application.DoEvents()
                    End If
                Next
                .EndUpdate()
            End With

            ' The 0 argument converts to False, so this reports whether any row is checked.
            BTN_OK.Enabled = IsItemSelected(0)
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSMSData]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            PBAR.EditValue = 0
            PBAR.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Prefixes "Party [City]," and a line break. With the fixed-message box unchecked it adds the
    ''' bill count, due days and amount; e.g. 3 bills, 15 days and 850 give "Our 3 bill(s) are due
    ''' as above 15 days of Rs.850.00.Please make payment immediately [Co]". Otherwise it adds a
    ''' generic overdue line.
    ''' </summary>
    Private Function GenerateMessage(ByVal partyname As String, ByVal cityname As String, ByVal billcnt As Integer, ByVal billamt As Double, ByVal Company As String, ByVal Amount As Double) As String
        GenerateMessage = partyname & " [" & cityname & "], " & vbCrLf
        Try
            If CHK_FIXMSG.Checked = False Then
                GenerateMessage &= "Our " & billcnt.ToString & " bill(s) are due as above " & Val(TXT_DUEDAY.Text) & " days of Rs." & Amount.ToString("0.00") & ".Please make payment immediately [" & Company & "]"
            Else
                GenerateMessage &= "Sir, Please clear overdue payments immediately [" & Company & "]"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateMessage]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region
#Region "xShow FLX"
    ''' <summary>
    ''' SetGrdCols must run before any load, because the column indexes in _fcols are all zero until
    ''' it sets them.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form)
        Me.Text = "Send Bill Due SMS"
        BTN_OK.Enabled = False
        TMR.Enabled = False
        BTN_UPDATEMSG.Enabled = False
        CMB_SENDTO.SelectedIndex = 0
        SetGrdCols()
        MyBase.Show(parant)
    End Sub

#End Region

#Region " SetGrdCols(), CheckForInternetConnection() "
    ''' <summary>
    ''' Grid column indexes, filled by SetGrdCols and used by every grid access in the form.
    ''' </summary>
    Private Structure fcols
        Dim SRNO As Integer
        Dim SEL As Integer
        Dim PARTY As Integer
        Dim CITY As Integer
        Dim MOBNO As Integer
        Dim MSG As Integer
        Dim STATUS As Integer
        Dim ID As Integer
        Dim COMPANY As Integer
        Dim COMPANY_ID As Integer
    End Structure
    Dim _fcols As fcols


    Private Sub SetGrdCols()
        Dim totwdth As Integer = 0
        Dim RelFileDir As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "OSMS.garretra")
        Try
            Dim RelFileInfo As New System.IO.FileInfo(RelFileDir)

            ' The connection label is updated only when the OSMS.garretra file next to the program
            ' holds more than 50 bytes.
            If RelFileInfo.Exists AndAlso RelFileInfo.Length > 50 Then
                If CheckForInternetConnection() = True Then
                    Try
                        ' Takes the second address of the local host; with fewer than two
                        ' addresses the index fails and the fallback text is shown.
                        LBL_ISP.Text = "IP: " & System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(1).ToString

                    Catch ex As Exception
                        LBL_ISP.Text = "IP: Not Listed, but connection is ready"
                    End Try
                Else
                    LBL_ISP.Text = "Internet not connected"
                End If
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
                .COMPANY = 8
                .COMPANY_ID = 9
            End With
            With FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 10
                .Cols.Fixed = 1
                .Cols(_fcols.SRNO).Caption = "SRNO"
                .Cols(_fcols.SEL).Caption = "SELECT"
                .Cols(_fcols.PARTY).Caption = "SEND TO"
                .Cols(_fcols.CITY).Caption = "CITY"
                .Cols(_fcols.MOBNO).Caption = "MOBILE"
                .Cols(_fcols.MSG).Caption = "MESSAGE"
                .Cols(_fcols.STATUS).Caption = "STATUS"
                .Cols(_fcols.ID).Caption = "ID"
                .Cols(_fcols.COMPANY_ID).Caption = "COMPANY_ID"

                .Cols(_fcols.SRNO).Width = 45
                .Cols(_fcols.SEL).Width = 70
                .Cols(_fcols.PARTY).Width = 200
                .Cols(_fcols.CITY).Width = 150
                .Cols(_fcols.MOBNO).Width = 150
                .Cols(_fcols.MSG).Width = 0
                .Cols(_fcols.STATUS).Width = 100
                .Cols(_fcols.ID).Visible = False
                .Cols(_fcols.COMPANY).Visible = False
                .Cols(_fcols.COMPANY_ID).Visible = False

                ' The header cell in the SELECT column acts as a select-all box, handled in
                ' FLX_AfterEdit.
                .SetCellCheck(0, _fcols.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                .Cols(_fcols.MOBNO).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcols.STATUS).StyleNew.ForeColor = Color.Red
                .Cols(_fcols.STATUS).StyleNew.Font = New Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                .Cols(_fcols.STATUS).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' The message column takes the remaining width: visible widths
                ' 45+70+200+150+150+100 = 715, so a grid 1200 wide gives 1200 − 715 − 20 = 465.
                For K As Integer = 0 To .Cols.Count - 1
                    If .Cols(K).Visible = True Then
                        If K <> _fcols.MSG Then totwdth += .Cols(K).Width
                    End If
                Next
                .Cols(_fcols.MSG).Width = .Width - totwdth - 20
            End With

            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RelFileDir = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a read stream to a fixed web address opens, and False on any exception;
    ''' the Using blocks dispose the stream and client even though Return is inside them.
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
#End Region

#Region " Event "

    Private Sub xtraSMS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
#End Region

    ''' <summary>
    ''' Loading runs only when CHK_AC_BAL is unchecked and the due days are positive; "abc" or "0"
    ''' gives Val 0 and is rejected.
    ''' </summary>
    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        If CHK_AC_BAL.Checked Then
        Else
            If Val(TXT_DUEDAY.Text) <= 0 Then
                XtraMessageBox.Show("Due days not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                LoadSMSData()
            End If
        End If
    End Sub

    Private Sub MEMEDIT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEMEDIT.EditValueChanged
        BTN_UPDATEMSG.Enabled = (MEMEDIT.Text.Trim.Length > 0)
        LBL_MSG_LENGTH.Text = MEMEDIT.Text.Length.ToString & " Chrs."
        ' Texts longer than 160 characters, the length of one standard SMS, turn the counter red;
        ' the text is not cut.
        If MEMEDIT.Text.Length > 160 Then
            LBL_MSG_LENGTH.ForeColor = Color.Red
        Else
            LBL_MSG_LENGTH.ForeColor = Color.Black
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub TMR_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMR.Tick
    End Sub

    ''' <summary>
    ''' With pCancel True the loop never checks a cell and the result is False; otherwise it stops
    ''' at the first checked data row.
    ''' </summary>
    Private Function IsItemSelected(ByVal pCancel As Boolean) As Boolean
        Dim xReturn As Boolean = False
        Try
            With FLX
                For ROW As Integer = 1 To .Rows.Count - 1
                    If Not pCancel Then
                        If .GetCellCheck(ROW, _fcols.SEL) = CheckEnum.Checked Then
                            xReturn = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsItemSelected]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return xReturn
    End Function

    ''' <summary>
    ''' Counts checked data rows; the send loop uses it as the progress bar maximum.
    ''' </summary>
    Private Function SelectedMessages() As Integer
        Dim xReturn As Integer = 0
        Try
            With FLX
                For ROW As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(ROW, _fcols.SEL) = CheckEnum.Checked Then
                        xReturn += 1
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectedMessages]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return xReturn
    End Function

    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        Dim fg As C1FlexGrid = FLX

        Select Case e.Col
            Case _fcols.SEL
                ' Only the header row's check box toggles all rows; checks on data rows are left
                ' as edited.
                If e.Row = 0 Then
                    If fg.GetCellCheck(0, e.Col) = CheckEnum.Checked Then
                        SelectColAll(True, False)
                    Else
                        SelectColAll(False, False)
                    End If
                End If
            Case _fcols.MOBNO
                ' Val of the edited text must be positive; text starting with a non-digit is
                ' refused with a message, though it stays in the cell.
                If Val(fg.GetDataDisplay(e.Row, _fcols.MOBNO)) > 0 Then
                    ' Saves the number against the row's hidden ID and checks the row only if the
                    ' update reports success.
                    If _Messaging.UpdateMobile(fg.GetDataDisplay(e.Row, e.Col), CInt(fg.GetDataDisplay(e.Row, _fcols.ID)), _CONN) Then
                        fg.SetCellCheck(e.Row, _fcols.SEL, CheckEnum.Checked)
                    End If

                Else
                    XtraMessageBox.Show("Mobile number not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

        End Select
        fg = Nothing
        BTN_OK.Enabled = IsItemSelected(0)
    End Sub
    ''' <summary>
    ''' pCancel has no effect here; every data row is set to the same state.
    ''' </summary>
    Private Sub SelectColAll(ByVal pSelectAll As Boolean, ByVal pCancel As Boolean)
        Try
            With FLX
                For ROW As Integer = 1 To .Rows.Count - 1
                    If pSelectAll Then
                        .SetCellCheck(ROW, _fcols.SEL, CheckEnum.Checked)
                    Else
                        .SetCellCheck(ROW, _fcols.SEL, CheckEnum.Unchecked)
                    End If
                Next
            End With

            BTN_OK.Enabled = IsItemSelected(0)
        Catch ex As Exception
            XtraMessageBox.Show("[SelectColAll]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FLX_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        Try
            ' Row 1 always reloads MEMEDIT, so after LoadSMSData moves to row 1 the memo shows
            ' fresh text. Other rows reload only on a real row change, so moving between columns
            ' keeps unsaved memo edits.
            If e.NewRange.r1 = 1 Then
                MEMEDIT.Text = FLX.GetDataDisplay(e.NewRange.r1, _fcols.MSG)
            ElseIf Not e.NewRange.r1 = e.OldRange.r1 Then
                MEMEDIT.Text = FLX.GetDataDisplay(e.NewRange.r1, _fcols.MSG)
            End If
        Catch ex As Exception
            MEMEDIT.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Sends each checked row in grid order after a confirmation whose default is No. Buttons are
    ''' disabled during the loop so a second load or send cannot start from a click.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        Dim xReturn As SMS.SMSStatus
        If XtraMessageBox.Show("Are you sure you want to send SMS?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            With FLX
                PBAR.Properties.Maximum = SelectedMessages()
                PBAR.EditValue = 0
                TMR.Enabled = False
                BTN_LOAD.Enabled = False
                BTN_OK.Enabled = False
                BTN_UPDATEMSG.Visible = False
                Me.Refresh()
                PBAR.Focus()

                For ROW As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(ROW, _fcols.SEL) = CheckEnum.Checked Then
                        ' Moving the cursor also shows this row's text in MEMEDIT.
                        .Row = ROW
                        .Item(ROW, _fcols.STATUS) = "SENDING..."
                        Application.DoEvents()
                        Using xSMS = New SMS
                            xReturn = xSMS.SendSMS(.GetDataDisplay(ROW, _fcols.MOBNO), .GetDataDisplay(ROW, _fcols.MSG), CInt(.GetDataDisplay(ROW, _fcols.COMPANY_ID)), _CONN, "")
                            If xReturn = SMS.SMSStatus.SMSSEND Then
                                ' Sent rows are unchecked, so a second send retries only rows
                                ' marked ERROR.
                                .SetCellCheck(ROW, _fcols.SEL, CheckEnum.Unchecked)
                                .Item(ROW, _fcols.STATUS) = "OK"
                            Else
                                .Item(ROW, _fcols.STATUS) = "ERROR"
                            End If
                        End Using
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    End If
                Next

                TMR.Enabled = True
                PBAR.EditValue = 0
                BTN_LOAD.Enabled = True
                BTN_OK.Enabled = IsItemSelected(0)
                BTN_UPDATEMSG.Visible = True
                Me.Refresh()
            End With
        End If
        xReturn = SMS.SMSStatus.SMSSEND
    End Sub

    ''' <summary>
    ''' Empty or blank mobile or message returns False without a message. Otherwise it builds a
    ''' submit PDU with an empty service-centre number, opens a GsmCommMain on _Port, _baudRate and
    ''' _timeOut, and sends; any failure shows its text and returns False.
    ''' </summary>
    Private Function SendSMS(ByVal pMobile As String, ByVal pMsg As String, Optional ByVal pModemName As String = "") As Boolean
        SendSMS = False
        Dim xSMS As GsmComm.PduConverter.SmsSubmitPdu
        Dim xCheck As Boolean = True
        Dim xGSM As GsmComm.GsmCommunication.GsmCommMain = Nothing
        Try
            If pMobile.Trim.Length = 0 Then Exit Try
            If pMsg.Trim.Length = 0 Then Exit Try

            xSMS = New GsmComm.PduConverter.SmsSubmitPdu(pMsg, pMobile, "")

            xGSM = New GsmComm.GsmCommunication.GsmCommMain(_Port, _baudRate, _timeOut)
            xGSM.Open()
            xGSM.SendMessage(xSMS)
            SendSMS = True
        Catch ex As Exception
            SendSMS = False
            MessageBox.Show("[SendSMS]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            xSMS = Nothing
            ' The port is closed only if it was opened, which also covers a failure inside Open.
            If IsNothing(xGSM) = False Then
                If xGSM.IsOpen = True Then
                    xGSM.Close()
                    xGSM = Nothing
                End If
            End If
        End Try
    End Function

    Private Sub BTN_UPDATEMSG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UPDATEMSG.Click
        If MEMEDIT.Text.Trim.Length > 0 Then
            ' In free mode only the current row's text is replaced, exactly as typed and without
            ' the party header.
            If CHK_FIXMSG.Checked = False Then
                FLX.Item(FLX.Row, _fcols.MSG) = MEMEDIT.Text.Trim
            Else
                With FLX
                    Dim finmsg As String = ""
                    For ROW As Integer = 1 To .Rows.Count - 1
                        ' In fixed mode every row gets its own "Party [City]," header, the typed
                        ' text and the row's company name in brackets.
                        finmsg = .GetDataDisplay(ROW, _fcols.PARTY) & " [" & .GetDataDisplay(ROW, _fcols.CITY) & "], " & vbCrLf
                        FLX.Item(ROW, _fcols.MSG) = finmsg & MEMEDIT.Text.Trim & vbCrLf & "[" & .GetDataDisplay(ROW, _fcols.COMPANY) & "]"
                    Next
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' F5 loads, F8 sends and F9 closes, only when neither Ctrl nor Alt is held.
    ''' </summary>
    Private Sub xtraBillDueSMS_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Alt = False And e.KeyCode = Keys.F5 Then Me.BTN_LOAD.PerformClick()
        If e.Control = False And e.Alt = False And e.KeyCode = Keys.F8 Then Me.BTN_OK.PerformClick()
        If e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then Me.BTN_CLOSE.PerformClick()
    End Sub
End Class
