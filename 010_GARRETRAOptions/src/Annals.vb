Imports System.Net.Mail
Imports System.Net.Sockets

Namespace Global.GARRETRA.Messaging
    ''' <summary>
    ''' Checks used by the messaging settings and the mailer: whether an e-mail address is well
    ''' formed and, when asked, whether its outgoing mail server answers; whether the internet can
    ''' be reached.
    ''' </summary>
    Public NotInheritable Class Annals

        Private Sub New()
        End Sub

        ''' <summary>
        ''' True when pAddress is a well-formed address. With pConnectServer True the outgoing
        ''' server pServer must also greet on pPort with SMTP code 220 within 15 seconds. When it
        ''' fails, pMessage tells why.
        ''' </summary>
        Public Shared Function ValidateEmail(ByVal pAddress As String, ByVal pConnectServer As Boolean, ByRef pMessage As String, ByVal pServer As String, ByVal pPort As Integer) As Boolean
            pMessage = ""
            Dim address As String = If(pAddress, "").Trim
            Try
                Dim mail As New MailAddress(address)
                If mail.Address <> address OrElse Not mail.Host.Contains(".") Then
                    pMessage = "Invalid e-mail address: " & address
                    Return False
                End If
            Catch ex As FormatException
                pMessage = "Invalid e-mail address: " & address
                Return False
            End Try
            If Not pConnectServer Then Return True

            If If(pServer, "").Trim.Length = 0 OrElse pPort <= 0 Then
                pMessage = "Outgoing mail server and port are required."
                Return False
            End If
            Try
                Using client As New TcpClient()
                    Dim pending As IAsyncResult = client.BeginConnect(pServer.Trim, pPort, Nothing, Nothing)
                    If Not pending.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(15)) Then
                        pMessage = "Mail server " & pServer.Trim & ":" & pPort & " did not answer."
                        Return False
                    End If
                    client.EndConnect(pending)
                    client.ReceiveTimeout = 15000
                    Using reader As New IO.StreamReader(client.GetStream())
                        Dim greeting As String = If(reader.ReadLine(), "")
                        If greeting.StartsWith("220") Then Return True
                        pMessage = "Mail server " & pServer.Trim & ":" & pPort & " answered: " & greeting
                    End Using
                End Using
            Catch ex As Exception
                pMessage = "Mail server " & pServer & ":" & pPort & " could not be reached." & vbNewLine & ex.Message
            End Try
            Return False
        End Function

        ''' <summary>
        ''' True when a network is up and a web page can be opened.
        ''' </summary>
        Public Shared Function IsInternetConnAvailable() As Boolean
            Try
                If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then Return False
                Using client As New System.Net.WebClient()
                    Using stream = client.OpenRead("http://www.google.com")
                        Return True
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class
End Namespace
