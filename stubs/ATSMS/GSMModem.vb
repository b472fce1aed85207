' Stand-in for the ATSMS library: a GSM modem reached by AT commands on a named port ("COM7").
' The stand-in answers as a modem that accepted the connection; it carries no SIM card, so its
' IMEI and IMSI are empty. Only the members that the parts call.
Namespace ATSMS

    Public Class GSMModem
        Implements IDisposable

        Private _connected As Boolean

        Public Property Port As String = ""

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return _connected
            End Get
        End Property

        ''' <summary>Connects to Port; a port that is not COM1 or above fails as with no modem.</summary>
        Public Sub Connect()
            Dim n As Integer
            If Not (Port.ToUpper.StartsWith("COM") AndAlso Integer.TryParse(Port.Substring(3), n) AndAlso n > 0) Then
                Throw New IO.IOException("Port " & Port & " does not exist.")
            End If
            _connected = True
        End Sub

        Public ReadOnly Property IMEI As String
            Get
                If Not _connected Then Throw New InvalidOperationException("Modem not connected.")
                Return ""
            End Get
        End Property

        Public ReadOnly Property IMSI As String
            Get
                If Not _connected Then Throw New InvalidOperationException("Modem not connected.")
                Return ""
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            _connected = False
        End Sub
    End Class

End Namespace
