' Stand-in for the GsmComm library (GsmComm.GsmCommunication): a GSM modem on a COM port. The
' stand-in answers as a modem that accepted each command and writes every message it sends to
' GsmModem.log beside the program, one line per message. Only the members that the parts call.
Imports System.IO
Imports GsmComm.PduConverter

Namespace GsmComm.GsmCommunication

    Public Class OperatorInfo
        Public ReadOnly Property TheOperator As String
        Public Sub New(ByVal theOperator As String)
            Me.TheOperator = theOperator
        End Sub
    End Class

    Public Class IdentificationInfo
        Public ReadOnly Property Manufacturer As String
        Public ReadOnly Property Model As String
        Public Sub New(ByVal manufacturer As String, ByVal model As String)
            Me.Manufacturer = manufacturer
            Me.Model = model
        End Sub
    End Class

    Public Class SignalQualityInfo
        ''' <summary>Received signal strength as the modem reports it (0-31, 99 = unknown).</summary>
        Public ReadOnly Property SignalStrength As Integer
        Public ReadOnly Property BitErrorRate As Integer
        Public Sub New(ByVal signalStrength As Integer, ByVal bitErrorRate As Integer)
            Me.SignalStrength = signalStrength
            Me.BitErrorRate = bitErrorRate
        End Sub
    End Class

    ''' <summary>The modem on port COM&lt;portNumber&gt;.</summary>
    Public Class GsmCommMain
        Private ReadOnly _port As Integer
        Private ReadOnly _baudRate As Integer
        Private ReadOnly _timeout As Integer
        Private _open As Boolean

        ''' <summary>The file beside the program that receives each message sent.</summary>
        Public Shared ReadOnly Property LogFile As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GsmModem.log")
            End Get
        End Property

        Public Sub New(ByVal portNumber As Integer, ByVal baudRate As Integer, ByVal timeout As Integer)
            _port = portNumber
            _baudRate = baudRate
            _timeout = timeout
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return _open
            End Get
        End Property

        ''' <summary>Opens the port; there is no COM0 or below, so such a port fails as with no modem.</summary>
        Public Sub Open()
            If _port <= 0 Then Throw New IOException("Port COM" & _port & " does not exist.")
            _open = True
        End Sub

        Public Sub Close()
            _open = False
        End Sub

        Private Sub CheckOpen()
            If Not _open Then Throw New InvalidOperationException("Port COM" & _port & " is not open.")
        End Sub

        ''' <summary>Takes the message as the modem would and writes it to the log.</summary>
        Public Sub SendMessage(ByVal pdu As SmsSubmitPdu)
            CheckOpen()
            If pdu Is Nothing Then Throw New ArgumentNullException(NameOf(pdu))
            Dim text As String = pdu.UserDataText.Replace(vbCr, "\r").Replace(vbLf, "\n")
            SyncLock GetType(GsmCommMain)
                File.AppendAllText(LogFile, String.Join(vbTab, Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), "COM" & _port,
                                                        pdu.DestinationAddress, pdu.DataCodingScheme.ToString, text) & Environment.NewLine)
            End SyncLock
        End Sub

        ''' <summary>The network the stand-in modem is on: it has none, and says so by name.</summary>
        Public Function GetCurrentOperator() As OperatorInfo
            CheckOpen()
            Return New OperatorInfo("Stand-in modem")
        End Function

        Public Function GetSignalQuality() As SignalQualityInfo
            CheckOpen()
            Return New SignalQualityInfo(31, 0)
        End Function

        Public Function IdentifyDevice() As IdentificationInfo
            CheckOpen()
            Return New IdentificationInfo("GsmComm stand-in", "COM" & _port)
        End Function
    End Class

End Namespace
