' Checks the bill-due message builder, two SMS send paths and the messaging window, reaching
' private members through Member and Run. The send tests count lines in the file named by
' GsmCommMain.LogFile before and after a call, so one logged send is one added line. In the first
' three tests a timer closes every message box and keeps its caption; an empty captions list means
' no box appeared.
Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' SMS sending (078): the bill-due job's messages from a scratch database (MariaDB
''' 127.0.0.1:3310, db.sh), the group form's send through the modem stand-in (GsmModem.log beside
''' the program), and the SMS class without a modem. Message boxes are closed by a timer.
''' </summary>
Public Class MessagingTests

    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"

    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Closes each modal dialog soon after it opens and keeps its caption.</summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Tries a property first, then a field. When neither exists, GetField returns Nothing and the
    ''' call throws NullReferenceException, failing the test.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        ' Finds only non-public instance methods, so a public method of that name would not be
        ' found.
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    Private Shared Function LogLines() As String()
        Dim log As String = GsmComm.GsmCommunication.GsmCommMain.LogFile
        ' A missing log counts as zero lines, so the first logged send still shows as one added
        ' line.
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function

    <Fact>
    Public Sub BillDue_OneMessagePerPartyWithItsOverdueAmount_PartyWithoutMobileLeftUnchecked()
        Const db As String = "msg_billdue_test"
        ' Bill 1 is a menu-type 201 bill 40 days old, and bill 2 is only 5 days old, inside the 30
        ' due days. Bill 3 has menu type 101. Bill 4 belongs to party 2, which has no mobile, and
        ' it still gives that party a row.
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".accountmaster (TrnasID INT, AcName VARCHAR(50), CityName VARCHAR(50), mobile VARCHAR(40));" &
             "CREATE TABLE " & db & ".companymaster (TrnasID INT, GROUPNAME VARCHAR(50));" &
             "CREATE TABLE " & db & ".billmaster (TrnasID INT, AcTrnasID INT, BrokerCode INT, CoID INT, MenuType INT, Upd CHAR(1), BillDate DATE," &
             " NetAmount DOUBLE, TOT_AL DOUBLE, RG_PAID DOUBLE, RecPayAmount DOUBLE);" &
             "INSERT INTO " & db & ".accountmaster VALUES (1,'ASHA TEXTILES','SURAT','9800000001'),(2,'BINA TRADERS','PUNE','');" &
             "INSERT INTO " & db & ".companymaster VALUES (1,'GRP ONE');" &
             "INSERT INTO " & db & ".billmaster VALUES" &
             " (1,1,0,1,201,'0',CURDATE()-INTERVAL 40 DAY,1500,50,100,200)," &
             " (2,1,0,1,201,'0',CURDATE()-INTERVAL 5 DAY,999,0,0,0)," &
             " (3,1,0,1,101,'0',CURDATE()-INTERVAL 40 DAY,777,0,0,0)," &
             " (4,2,0,1,250,'0',CURDATE()-INTERVAL 60 DAY,300,0,0,0);")
        Dim captions As New List(Of String)
        Try
            Using CloseDialogsSoon(captions)
                Using f As New GARRETRA.Messaging.xtraBillDueSMS(db)
                    ' The grid columns are set up before LoadSMSData fills them.
                    Run(f, "SetGrdCols")
                    CType(Member(f, "TXT_DUEDAY"), Control).Text = "30"
                    Run(f, "LoadSMSData")
                    Dim flx As C1FlexGrid = CType(Member(f, "FLX"), C1FlexGrid)
                    Assert.Empty(captions)
                    ' The grid holds a header plus one row per party.
                    Assert.Equal(3, flx.Rows.Count)
                    ' Only the sale bill older than the due days counts: 1500 + 50 - 100 - 200.
                    Assert.Equal("ASHA TEXTILES [SURAT], " & vbCrLf & "Our 1 bill(s) are due as above 30 days of Rs.1250.00.Please make payment immediately [GRP ONE]",
                                 flx.GetDataDisplay(1, 5))
                    ' Party 1 has a mobile and is ticked; party 2's blank mobile leaves its row
                    ' unticked.
                    Assert.Equal(CheckEnum.Checked, flx.GetCellCheck(1, 1))
                    Assert.Equal("BINA TRADERS", flx.GetDataDisplay(2, 2))
                    Assert.Equal(CheckEnum.Unchecked, flx.GetCellCheck(2, 1))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub GroupSms_SendSMS_GoesToTheModemOnTheFormsPort_BlankMessageSendsNothing()
        Dim captions As New List(Of String)
        Using CloseDialogsSoon(captions)
            Using f As New GARRETRA.Messaging.xtraGroupSMS("defaultsas")
                ' The private port field set to 4 shows up as "COM4" in the log line.
                f.GetType.GetField("_Port", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, 4)
                Dim before As Integer = LogLines().Length
                ' A message of only spaces returns False and adds no log line.
                Assert.False(CBool(Run(f, "SendSMS", "9800000002", "  ", "")))
                Assert.Equal(before, LogLines().Length)
                Assert.True(CBool(Run(f, "SendSMS", "9800000002", "Stock arrived", "")))
                Dim lines As String() = LogLines()
                Assert.Equal(before + 1, lines.Length)
                ' Fields are tab-separated; the first is skipped, then come the port, the number,
                ' "0" and the message text.
                Assert.Equal({"COM4", "9800000002", "0", "Stock arrived"}, lines.Last.Split(ControlChars.Tab).Skip(1).ToArray())
                Assert.Empty(captions)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Sms_SendSMS_WithNoModemAttached_ReportsPortErrorAndSendsNothing()
        Dim captions As New List(Of String)
        Dim before As Integer = LogLines().Length
        Using CloseDialogsSoon(captions)
            Using s As New GARRETRA.Messaging.SMS
                ' With no modem the call reports PORTERROR instead of sending.
                Assert.Equal(GARRETRA.Messaging.SMS.SMSStatus.PORTERROR, s.SendSMS("9800000003", "Bill due", 1, Nothing, ""))
            End Using
        End Using
        Assert.Equal(before, LogLines().Length)
        ' The port lookup's message box is recognised by the ending of its caption.
        Assert.Contains(captions, Function(c) c.EndsWith("[GARRETRA SMS - GetModemPort]"))
    End Sub

    <Fact>
    Public Sub Messaging_AccountBalancePanel_OpensAgainInANewMessagingWindow()
        ' Two rounds, each with a fresh parent and window, so the second window must again hold a
        ' live balance panel, not a disposed one.
        For i As Integer = 1 To 2
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Dim f As New GARRETRA.Messaging.FDMessaging("defaultsas")
                f.xShow(parent, 1)
                Run(f, "aceAcBal_Click", Nothing, EventArgs.Empty)
                ' Exactly one balance panel must sit in containerCtrl after the click.
                Dim panels As List(Of GARRETRA.Messaging.ucAcBalance) = CType(Member(f, "containerCtrl"), Control).Controls.OfType(Of GARRETRA.Messaging.ucAcBalance)().ToList()
                Assert.Single(panels)
                Assert.False(panels(0).IsDisposed)
                f.Close()
            End Using
        Next
    End Sub

End Class
