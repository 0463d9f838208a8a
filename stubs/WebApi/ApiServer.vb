' Stand-in for the dialer service's web API (sign-in, account, billing and ad services): a small
' HTTP server on 127.0.0.1 that answers from what it is sent and the in-memory accounts it holds
' (alice/secret, bob/hunter2, carol/p&ss=1+2%). No canned answers; vouchers exist only when AddVoucher is called.
Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading

Public Class ApiServer
    Private Class Account
        Public Password As String
        Public Balance As Decimal
        Public Phone As String = ""
        Public Forward As String = ""
        Public LastRandom As String = Nothing
        Public ReadOnly Cdrs As New List(Of String())() ' {number, details}, oldest first
    End Class

    Private Class Voucher
        Public Pin As String
        Public Amount As Decimal
        Public Used As Boolean
    End Class

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly _port As Integer
    Private ReadOnly _minVersion As String
    Private ReadOnly _recVersion As String
    Private ReadOnly _lock As New Object()
    Private ReadOnly _accounts As New Dictionary(Of String, Account)(StringComparer.Ordinal)
    Private ReadOnly _vouchers As New Dictionary(Of String, Voucher)(StringComparer.Ordinal)
    Private ReadOnly _rnd As New Random()
    Private _listener As HttpListener
    Private _thread As Thread

    Public Sub New(ByVal port As Integer, ByVal minVersion As String, ByVal recVersion As String)
        _port = port : _minVersion = minVersion : _recVersion = recVersion
        Dim alice As New Account With {.Password = "secret", .Balance = 25D, .Phone = "+15550100200"}
        alice.Cdrs.Add(New String() {"15550100301", "2026-12-01 10:15 00:02:10 0.12"})
        alice.Cdrs.Add(New String() {"15550100302", "2026-12-02 14:40 00:00:45 0.05"})
        alice.Cdrs.Add(New String() {"15550100303", "2026-12-03 09:05 00:10:00 0.60"})
        _accounts("alice") = alice
        _accounts("bob") = New Account With {.Password = "hunter2", .Balance = 5D}
        _accounts("carol") = New Account With {.Password = "p&ss=1+2%", .Balance = 10D, .Phone = "+15550100201"}
    End Sub

    Public Sub AddVoucher(ByVal code As String, ByVal pin As String, ByVal amount As Decimal)
        SyncLock _lock
            _vouchers(code) = New Voucher With {.Pin = pin, .Amount = amount}
        End SyncLock
    End Sub

    Public Sub Start()
        _listener = New HttpListener()
        _listener.Prefixes.Add(String.Format(Inv, "http://127.0.0.1:{0}/", _port))
        _listener.Start()
        _thread = New Thread(AddressOf Serve) With {.IsBackground = True, .Name = "WebApi"}
        _thread.Start()
    End Sub

    Public Sub [Stop]()
        Dim l = _listener
        _listener = Nothing
        If l IsNot Nothing Then
            Try : l.Stop() : l.Close() : Catch : End Try
        End If
    End Sub

    Private Sub Serve()
        Dim l = _listener
        While l IsNot Nothing AndAlso l.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = l.GetContext()
            Catch
                Exit While
            End Try
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
                Try : Reply(ctx, 500, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes("Server error.")) : Catch : End Try
            End Try
        End While
    End Sub

    ' Parses "a=1&b=x+y" ('+' is a space, %XX escapes decoded).
    Private Shared Function ParseForm(ByVal s As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.Ordinal)
        If String.IsNullOrEmpty(s) Then Return d
        For Each part In s.TrimStart("?"c).Split("&"c)
            If part.Length = 0 Then Continue For
            Dim i = part.IndexOf("="c)
            Dim k = If(i < 0, part, part.Substring(0, i)), v = If(i < 0, "", part.Substring(i + 1))
            d(Unesc(k)) = Unesc(v)
        Next
        Return d
    End Function

    Private Shared Function Unesc(ByVal s As String) As String
        Try
            Return Uri.UnescapeDataString(s.Replace("+", " "))
        Catch
            Return s.Replace("+", " ")
        End Try
    End Function

    Private Shared Sub Reply(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal type As String, ByVal data As Byte())
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = type
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    Private Sub Handle(ByVal ctx As HttpListenerContext)
        Dim req = ctx.Request
        Dim path = req.Url.AbsolutePath
        Dim query = req.Url.Query.TrimStart("?"c)
        Dim body = ""
        If req.HasEntityBody Then
            Using r As New StreamReader(req.InputStream, Encoding.UTF8) : body = r.ReadToEnd() : End Using
        End If
        Console.WriteLine("{0} {1} {2}", req.HttpMethod, path, If(body.Length > 0, body, query))
        Dim p = ParseForm(If(req.HttpMethod = "POST", body, query))
        Dim g = Function(k As String) If(p.ContainsKey(k), p(k), "")
        Dim status = 200, text As String = Nothing ' Nothing means 404
        Dim host = String.Format(Inv, "http://127.0.0.1:{0}/", _port)

        If path.StartsWith("/ads/", StringComparison.Ordinal) AndAlso path.EndsWith(".png", StringComparison.Ordinal) Then
            Dim h = If(path = "/ads/initial.png", 50, If(path = "/ads/aftercall.png", 40, 0))
            If h > 0 Then
                Reply(ctx, 200, "image/png", MakePng(200, h, If(h = 50, Color.SteelBlue, Color.SeaGreen)))
                Return
            End If
        ElseIf path = "/ads/click" Then
            text = "Banner " & g("banner")
        ElseIf path.StartsWith("/download/", StringComparison.Ordinal) Then
            Dim name = path.Substring("/download/".Length)
            If name.Length > 4 AndAlso Not name.Contains("/") AndAlso name.EndsWith(".cab", StringComparison.OrdinalIgnoreCase) Then
                Dim data(256 * 1024 - 1) As Byte
                For i = 0 To data.Length - 1 : data(i) = CByte(i And &HFF) : Next
                Reply(ctx, 200, "application/octet-stream", data)
                Return
            End If
        Else
            SyncLock _lock
                text = Answer(path, g, host)
            End SyncLock
        End If
        If text Is Nothing Then status = 404 : text = "Not found."
        Reply(ctx, status, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes(text))
    End Sub

    Private Shared Function MakePng(ByVal w As Integer, ByVal h As Integer, ByVal c As Color) As Byte()
        Using bmp As New Bitmap(w, h), gr = Graphics.FromImage(bmp), ms As New MemoryStream()
            gr.Clear(c)
            bmp.Save(ms, ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    Private Shared Function Money(ByVal d As Decimal) As String
        Return d.ToString("0.00", Inv)
    End Function

    ' Checks id/password; returns "" when fine, else the ERR=1001/1002 reply.
    Private Function CheckUser(ByVal id As String, ByVal pw As String) As String
        If Not _accounts.ContainsKey(id) Then Return "ERR=1001|ERRORTEXT=User not found."
        If _accounts(id).Password <> pw Then Return "ERR=1002|ERRORTEXT=Wrong password."
        Return ""
    End Function

    ' Answers the account/billing endpoints (called under the lock); Nothing means 404.
    Private Function Answer(ByVal path As String, ByVal g As Func(Of String, String), ByVal host As String) As String
        Select Case path
            Case "/secureapi/signin/signin.php"
                Dim e = CheckUser(g("id"), g("pw"))
                Return If(e <> "", e, "ERR=0|ERRORTEXT=Sign-in successful.")
            Case "/secureapi/account/info.php"
                Dim e = CheckUser(g("id"), g("pw"))
                If e <> "" Then Return e
                Dim a = _accounts(g("id"))
                Return "ERR=0|BALANCE=" & Money(a.Balance) & "|HPNO=" & a.Phone & "|SIPSERVER=127.0.0.1|SMSSERVER=127.0.0.1" &
                    "|CALLFORWARD=" & a.Forward & "|INITIALIMG=" & host & "ads/initial.png|INITIALCLICK=" & host & "ads/click?banner=initial" &
                    "|AFTERCALLIMG=" & host & "ads/aftercall.png|AFTERCALLCLICK=" & host & "ads/click?banner=aftercall"
            Case "/secureapi/version/version.php"
                Return "MIN=" & _minVersion & "|REC=" & _recVersion & "|URL=" & host & "download/GalnoRo_" & _recVersion & ".cab"
            Case "/secureapi/callback/callback.php"
                Dim user = g("username")
                Dim e = CheckUser(user, g("passwd"))
                If e <> "" Then Return e
                Dim dest = g("destphno").Trim()
                If dest = "" Then Return "ERR=5|ERRORTEXT=Invalid parameters."
                _accounts(user).Cdrs.Add(New String() {dest, DateTime.Now.ToString("yyyy-MM-dd HH:mm", Inv) & " callback via " & g("accessno")})
                Console.WriteLine("callback requested: user={0} dest={1} brand={2} accessno={3}", user, dest, g("brand"), g("accessno"))
                Return "ERR=0|ERRORTEXT=Callback requested."
            Case "/secureapi/callforward/random.php"
                If Not _accounts.ContainsKey(g("talkname")) Then Return "result=1"
                Dim r = _rnd.Next(100000, 1000000).ToString(Inv)
                _accounts(g("talkname")).LastRandom = r
                Return "random=" & r
            Case "/secureapi/callforward/callforward.php"
                Dim user = g("talkname")
                If Not _accounts.ContainsKey(user) Then Return "result=1"
                Dim a = _accounts(user)
                If a.LastRandom Is Nothing Then Return "result=3"
                Dim expected = Md5Hex(user & a.Password & a.LastRandom)
                a.LastRandom = Nothing ' used up by any check
                If g("autosignin") <> expected Then Return "result=3"
                Dim onv = g("on"), num = g("number").Trim()
                If (onv <> "0" AndAlso onv <> "1") OrElse (onv = "1" AndAlso num = "") Then Return "result=5"
                a.Forward = If(onv = "1", num, "")
                Return "result=0"
            Case "/secureapi/callhistory/cdr.php"
                If Not _accounts.ContainsKey(g("account")) Then Return Nothing
                Dim cdrs = _accounts(g("account")).Cdrs
                Dim n As Integer
                If Not Integer.TryParse(g("nocdr"), NumberStyles.Integer, Inv, n) OrElse n <= 0 OrElse n > cdrs.Count Then n = cdrs.Count
                Dim sb As New StringBuilder("<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.0 Transitional//EN'><html>")
                For i = cdrs.Count - 1 To cdrs.Count - n Step -1
                    sb.Append(cdrs(i)(0)).Append("|"c).Append(cdrs(i)(1)).Append("<br/>")
                Next
                Return sb.Append("</html>").ToString()
            Case "/secureapi/recharge/recharge.php"
                If Not _accounts.ContainsKey(g("target_username")) Then Return "Account not found."
                Dim v As Voucher = Nothing
                If Not _vouchers.TryGetValue(g("source_account"), v) OrElse v.Used OrElse v.Pin <> g("source_pin") Then Return "Invalid recharge code or PIN."
                v.Used = True
                Dim t = _accounts(g("target_username"))
                t.Balance += v.Amount
                Return "Recharge successful. New balance: " & Money(t.Balance)
            Case "/secureapi/fundtransfer/transfer.php"
                Dim src = g("source_username")
                If Not _accounts.ContainsKey(src) Then Return "User not found."
                If _accounts(src).Password <> g("source_password") Then Return "Wrong password."
                If Not _accounts.ContainsKey(g("target_username")) Then Return "Target account not found."
                Dim amt As Decimal
                If Not Decimal.TryParse(g("amount").Trim(), NumberStyles.Number, Inv, amt) OrElse amt <= 0 Then Return "Invalid amount."
                If amt > _accounts(src).Balance Then Return "Insufficient balance."
                _accounts(src).Balance -= amt
                _accounts(g("target_username")).Balance += amt
                Return "Fund transfer successfully."
        End Select
        Return Nothing
    End Function

    Private Shared Function Md5Hex(ByVal s As String) As String
        Using hasher = MD5.Create()
            Dim sb As New StringBuilder()
            For Each b In hasher.ComputeHash(Encoding.UTF8.GetBytes(s)) : sb.Append(b.ToString("x2", Inv)) : Next
            Return sb.ToString()
        End Using
    End Function
End Class

Public Module Program
    Public Sub Main(ByVal args As String())
        Dim port = 8089, minV = "1.0.0.0", recV = "1.0.8.8"
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = Integer.Parse(args(i + 1), CultureInfo.InvariantCulture)
                Case "--min" : minV = args(i + 1)
                Case "--rec" : recV = args(i + 1)
            End Select
        Next
        Dim server As New ApiServer(port, minV, recV)
        server.Start()
        Console.WriteLine("WebApi stand-in listening on http://127.0.0.1:{0}/", port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
