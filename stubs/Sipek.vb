' Stand-in for Sipek.Sip, the SIP/VoIP stack, and for the VoIP server behind it: plain.
' Outgoing calls are answered by the far end after a second; text messages succeed for phone
' numbers only. Events come from a worker thread, as a real stack's do.
' The far end can ring the program from outside: send a line to 127.0.0.1 port 5062 (or the port
' in SIPSTUB_PORT), "RING <number>" for an incoming call or "HANGUP" to end the call, e.g.
'   echo "RING 15550100301" > /dev/tcp/127.0.0.1/5062
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace Sipek.Sip

    Public Delegate Sub OnSentSMS(ByVal tonum As String, ByVal code As Integer, ByVal reason As String)
    Public Delegate Sub OnCallStateChanged(ByVal callId As Integer, ByVal state As String, ByVal number As String)
    Public Delegate Sub OnIncomingCall(ByVal callId As Integer, ByVal number As String)

    Public Class SipUaCallInfo
        Public statusCode As Integer = 0
        Public statusText As String = ""
    End Class

    Public Class pjsipRegistrar
        Private Shared m_Instance As New pjsipRegistrar()
        Private m_Listener As TcpListener
        Private m_CallId As Integer = 0
        Private m_Number As String = ""
        Private m_Connected As Boolean = False

        Public Event SMSSent As OnSentSMS
        Public Event CallStateChanged As OnCallStateChanged
        Public Event IncomingCall As OnIncomingCall

        Public Shared ReadOnly Property Instance() As pjsipRegistrar
            Get
                Return m_Instance
            End Get
        End Property

        ''' <summary>Registers the account and starts listening for the far end. Returns the SIP code.</summary>
        Public Function registerAccount(ByVal user As String, ByVal password As String, ByVal server As String) As Integer
            ' Every call reports 200 whatever the user, password or server, and no server is
            ' contacted. A real SIP registration can be refused by the registrar with another
            ' status code.
            Console.WriteLine("[sip] register " & user & " at " & server)
            If m_Listener Is Nothing Then
                Dim port As Integer = 5062
                If Environment.GetEnvironmentVariable("SIPSTUB_PORT") <> "" Then port = CInt(Environment.GetEnvironmentVariable("SIPSTUB_PORT"))
                m_Listener = New TcpListener(IPAddress.Loopback, port)
                m_Listener.Start()
                Dim t As New Thread(AddressOf Listen)
                t.IsBackground = True
                t.Start()
            End If
            Return 200
        End Function

        Private Sub Listen()
            Try
                Do
                    Using client As TcpClient = m_Listener.AcceptTcpClient()
                        Dim reader As New IO.StreamReader(client.GetStream())
                        Dim line As String = reader.ReadLine()
                        Do While line IsNot Nothing
                            Dim parts() As String = line.Trim().Split(" "c)
                            Select Case parts(0).ToUpperInvariant()
                                Case "RING"
                                    If m_CallId = 0 AndAlso parts.Length > 1 Then
                                        m_CallId = 1
                                        m_Number = parts(1)
                                        m_Connected = False
                                        Console.WriteLine("[sip] incoming call from " & m_Number)
                                        RaiseEvent IncomingCall(m_CallId, m_Number)
                                    End If
                                Case "HANGUP"
                                    EndCall("far end hung up")
                            End Select
                            line = reader.ReadLine()
                        Loop
                    End Using
                Loop
            Catch ex As Exception
                ' The listener was stopped by shutdown().
            End Try
        End Sub

        Private Sub Later(ByVal milliseconds As Integer, ByVal action As Action)
            ThreadPool.QueueUserWorkItem(Sub(state)
                                             Thread.Sleep(milliseconds)
                                             action()
                                         End Sub)
        End Sub

        Private Sub EndCall(ByVal reason As String)
            If m_CallId = 0 Then Return
            Dim id As Integer = m_CallId
            m_CallId = 0
            m_Connected = False
            Console.WriteLine("[sip] call " & m_Number & " ended: " & reason)
            RaiseEvent CallStateChanged(id, "DISCONNECTED", m_Number)
        End Sub

        ''' <summary>Places a call; the far end answers after a second. Returns the call id.</summary>
        Public Function makeCallQuatanix(ByVal number As String, ByVal server As String, ByVal route As String, ByVal extra As String) As Integer
            m_CallId = 1
            m_Number = Uri.UnescapeDataString(Uri.UnescapeDataString(number))
            Console.WriteLine("[sip] calling " & m_Number & " via " & server & " route " & route)
            Dim id As Integer = m_CallId
            Later(1000, Sub()
                            If m_CallId = id AndAlso Not m_Connected Then
                                m_Connected = True
                                RaiseEvent CallStateChanged(id, "CONFIRMED", m_Number)
                            End If
                        End Sub)
            Return id
        End Function

        Public Function AnswerCall(ByVal code As Integer) As Integer
            ' Any code connects the call here. In SIP, a final response other than 2xx, such as
            ' 486, rejects an incoming call instead of answering it.
            If m_CallId = 0 Then Return -1
            Console.WriteLine("[sip] answer " & m_Number & " with " & code)
            Dim id As Integer = m_CallId
            m_Connected = True
            Later(0, Sub() RaiseEvent CallStateChanged(id, "CONFIRMED", m_Number))
            Return 0
        End Function

        Public Sub DialDTMF(ByVal callId As Integer, ByVal digits As String)
            Console.WriteLine("[sip] DTMF " & digits)
        End Sub

        Public Function holdCall() As Integer
            Console.WriteLine("[sip] hold " & m_Number)
            Return 0
        End Function

        Public Function unholdCall() As Integer
            Console.WriteLine("[sip] resume " & m_Number)
            Return 0
        End Function

        Public Function releaseCall() As Integer
            Later(0, Sub() EndCall("released"))
            Return 0
        End Function

        Public Sub setSpeakerphone(ByVal isOn As Boolean)
            Console.WriteLine("[sip] speaker " & If(isOn, "on", "off"))
        End Sub

        ''' <summary>Sends a text message; SMSSent reports 200 for a phone number and 404 otherwise.</summary>
        Public Sub sendSMS(ByVal toNumber As String, ByVal fromNumber As String, ByVal message As String, ByVal sipServer As String, ByVal smsServer As String)
            Console.WriteLine("[sip] SMS from " & fromNumber & " to " & toNumber & ": " & Uri.UnescapeDataString(message))
            Dim isNumber As Boolean = Regex.IsMatch(toNumber, "^\+?[0-9]+$")
            Later(300, Sub() RaiseEvent SMSSent("sip:" & toNumber & "@" & smsServer, If(isNumber, 200, 404), If(isNumber, "OK", "Not Found")))
        End Sub

        Public Sub shutdown()
            If m_Listener IsNot Nothing Then m_Listener.Stop()
            m_Listener = Nothing
        End Sub
    End Class

End Namespace
