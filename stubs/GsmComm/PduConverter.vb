' Stand-in for the GsmComm library (GsmComm.PduConverter): a message to be sent, as the modem
' takes it. Only the members that the parts call.
Namespace GsmComm.PduConverter

    ''' <summary>An SMS-SUBMIT message: text, destination number, service centre and data coding scheme.</summary>
    Public Class SmsSubmitPdu
        Public ReadOnly Property UserDataText As String
        Public ReadOnly Property DestinationAddress As String
        Public ReadOnly Property SmscAddress As String
        ''' <summary>0 = default 7-bit alphabet, &amp;H08 = UCS2, &amp;H10 = class 0 (shown at once).</summary>
        Public ReadOnly Property DataCodingScheme As Byte

        Public Sub New(ByVal userDataText As String, ByVal destinationAddress As String, ByVal smscAddress As String)
            Me.New(userDataText, destinationAddress, smscAddress, 0)
        End Sub

        Public Sub New(ByVal userDataText As String, ByVal destinationAddress As String, ByVal smscAddress As String, ByVal dcs As Byte)
            If userDataText Is Nothing Then Throw New ArgumentNullException(NameOf(userDataText))
            If String.IsNullOrWhiteSpace(destinationAddress) Then Throw New ArgumentException("No destination address.", NameOf(destinationAddress))
            Me.UserDataText = userDataText
            Me.DestinationAddress = destinationAddress.Trim
            Me.SmscAddress = If(smscAddress, "")
            Me.DataCodingScheme = dcs
        End Sub
    End Class

End Namespace
