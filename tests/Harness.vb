Imports System.Reflection
Imports Microsoft.WindowsMobile.PocketOutlook
Imports OpenNETCF.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread with its own message loop, as the program does, so
''' that the SIP stand-in's events reach them through Invoke; starts the web API stand-in and the
''' program's own start-up on a fresh database.
''' </summary>
Public Module Ui
    Public Const ApiPort As Integer = 18089
    Public Const SipPort As Integer = 15062
    Public ReadOnly AppDir As String = Path.GetDirectoryName(GetType(frmHome).Assembly.Location)
    Public Server As WebApi.ApiServer
    Private m_Marshal As Control
    Private m_UiThread As Thread
    Private m_Pending As Integer = 0
    Private ReadOnly m_Lock As New Object

    ''' <summary>
    ''' Starts everything once; after the program ended its loop (Quit, install), starts the UI
    ''' thread and the program's start-up again with no forms.
    ''' </summary>
    Public Sub Start()
        SyncLock m_Lock
            If m_UiThread IsNot Nothing AndAlso m_UiThread.IsAlive Then Return
            If Server Is Nothing Then
                Environment.SetEnvironmentVariable("SIPSTUB_PORT", SipPort.ToString)
                Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDir, "../../../../stubs/Browser")) & ":" & Environment.GetEnvironmentVariable("PATH"))
                Server = New WebApi.ApiServer(ApiPort, "1.0.0.0", "1.0.8.8")
                Server.Start()
                File.Delete(Path.Combine(AppDir, "GalnoRo.sdf"))
                OutlookSession.StorePath = Path.Combine(AppDir, "contacts.txt")
                File.Delete(OutlookSession.StorePath)
            End If
            Dim ready As New ManualResetEvent(False)
            m_UiThread = New Thread(Sub()
                                        Dim marshal As New Control
                                        marshal.CreateControl()
                                        If m_Marshal IsNot Nothing Then TakeOverFromFirstThread(marshal)
                                        m_Marshal = marshal
                                        ready.Set()
                                        Application.Run()
                                    End Sub)
            m_Pending = 0
            m_UiThread.IsBackground = True
            m_UiThread.SetApartmentState(ApartmentState.STA)
            m_UiThread.Start()
            ready.WaitOne()
            Run(Sub()
                    _fHome = Nothing
                    _fCall = Nothing
                    _fContacts = Nothing
                    _fServices = Nothing
                    _fSettings = Nothing
                    StartUp()
                    SetServer("http://127.0.0.1:" & ApiPort)
                End Sub)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Mono keeps its quit window and its synchronization context's control on the first UI
    ''' thread; a restarted program's thread takes them over, or its quit (ShutDown) and its web
    ''' requests' completions would go to the ended thread.
    ''' </summary>
    Private Sub TakeOverFromFirstThread(ByVal marshal As Control)
        Dim flags As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim x11 As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim hwnd As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Hwnd")
        Dim foster As Object = hwnd.GetMethod("ObjectFromHandle", flags).Invoke(Nothing, {x11.GetField("FosterParent", flags).GetValue(Nothing)})
        Dim queue As Object = x11.GetMethod("ThreadQueue", flags).Invoke(x11.GetMethod("GetInstance", flags).Invoke(Nothing, Nothing), {Thread.CurrentThread})
        hwnd.GetProperty("Queue", flags).SetValue(foster, queue)
        GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", flags).SetValue(Nothing, marshal)
    End Sub

    Public Sub Run(ByVal action As Action)
        m_Marshal.Invoke(action)
    End Sub

    Public Function Run(Of T)(ByVal f As Func(Of T)) As T
        Return CType(m_Marshal.Invoke(f), T)
    End Function

    ''' <summary>Starts an action that may open a modal form, without waiting for it.</summary>
    Public Sub Post(ByVal action As Action)
        Interlocked.Increment(m_Pending)
        m_Marshal.BeginInvoke(Sub()
                                  Try
                                      action()
                                  Finally
                                      Interlocked.Decrement(m_Pending)
                                  End Try
                              End Sub)
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 8000) As Boolean
        Dim deadline As Date = Now.AddMilliseconds(milliseconds)
        Do
            If Run(condition) Then Return True
            Thread.Sleep(50)
        Loop While Now < deadline
        Return False
    End Function

    ''' <summary>Waits until the program has ended its message loop.</summary>
    Public Function Ended() As Boolean
        Return m_UiThread.Join(10000)
    End Function

    ''' <summary>
    ''' Waits for a message box, answers it and returns its text ("" when none came); then waits
    ''' until the tap that opened it has finished or opened another modal form.
    ''' </summary>
    Public Function Answer(Optional ByVal result As DialogResult = DialogResult.OK) As String
        Dim box As Form = Nothing
        If Not WaitFor(Function()
                           box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                           Return box IsNot Nothing
                       End Function) Then Return ""
        Dim text As String = Run(Function()
                                     box.DialogResult = result
                                     Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                                 End Function)
        Dim deadline As Date = Now.AddSeconds(3)
        Do While m_Pending > 0 AndAlso Now < deadline AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f IsNot box AndAlso f.Modal AndAlso f.Visible)
            Thread.Sleep(50)
        Loop
        Return text
    End Function

    Private Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ''' <summary>Taps a control; with wait False the tap may open a modal form.</summary>
    Public Sub Click(ByVal c As Control, Optional ByVal wait As Boolean = True)
        Dim tap As Action = Sub() Raise(c, "OnClick", EventArgs.Empty)
        If wait Then Run(tap) Else Post(tap)
    End Sub

    ''' <summary>Taps a row of an owner-drawn list, as a finger does: select, then mouse up.</summary>
    Public Sub Tap(ByVal list As ListBox2, ByVal index As Integer, Optional ByVal wait As Boolean = True)
        Dim tap As Action = Sub()
                                list.SelectedIndex = index
                                Raise(list, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                            End Sub
        If wait Then Run(tap) Else Post(tap)
    End Sub

    Public Sub Tick(ByVal timer As Windows.Forms.Timer, Optional ByVal wait As Boolean = True)
        Dim fire As Action = Sub() Raise(timer, "OnTick", EventArgs.Empty)
        If wait Then Run(fire) Else Post(fire)
    End Sub

    ''' <summary>Activates a form as the window manager does when it comes to the front.</summary>
    Public Sub Activate(ByVal f As Form)
        Run(Sub() Raise(f, "OnActivated", EventArgs.Empty))
    End Sub

    ''' <summary>Closes a form as its close button does; with wait False it may ask first.</summary>
    Public Sub CloseForm(ByVal f As Form, Optional ByVal wait As Boolean = True)
        If wait Then Run(Sub() f.Close()) Else Post(Sub() f.Close())
    End Sub

    ''' <summary>Signs in through the sign-in form as alice, unless signed in, and waits for registration.</summary>
    Public Sub SignIn()
        Start()
        If Run(Function() IsUserRegistered AndAlso _fHome IsNot Nothing) Then Return
        Run(Sub()
                _fLogin = New frmLogin
                _fLogin.Show()
                _fLogin.txtLoginId.Text = "alice"
                _fLogin.txtPassword.Text = "secret"
            End Sub)
        Click(Run(Function() _fLogin.Panel2.Controls("gfButtonLogin")))
        Assert.True(WaitFor(Function() IsUserRegistered))
    End Sub

    ''' <summary>Runs a query on the program's database.</summary>
    Public Function Rows(ByVal sql As String) As DataRowCollection
        Return Run(Function() QueryTable(sql).Rows)
    End Function

    ''' <summary>
    ''' The address the browser stand-in was opened at while an action ran ("" when none came),
    ''' reached as the start reaches it: its start script on PATH, from a folder that does not hold it.
    ''' </summary>
    Public Function Browsed(ByVal action As Action) As String
        Dim log As String = Path.Combine(AppDir, "browser.log")
        File.Delete(log)
        Environment.SetEnvironmentVariable("BROWSER_LOG", log)
        action()
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until (File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(Environment.NewLine)) OrElse Now > deadline
            Thread.Sleep(100)
        Loop
        Return If(File.Exists(log), File.ReadAllText(log).Trim(), "")
    End Function

    ''' <summary>What the stand-ins printed while an action ran (they report on the console).</summary>
    Public Function Printed(ByVal action As Action, Optional ByVal waitFor As String = "") As String
        Dim original As TextWriter = Console.Out
        Dim writer As New StringWriter
        Console.SetOut(TextWriter.Synchronized(writer))
        Try
            action()
            Dim deadline As Date = Now.AddSeconds(8)
            Do While waitFor <> "" AndAlso Not writer.ToString.Contains(waitFor) AndAlso Now < deadline
                Thread.Sleep(50)
            Loop
        Finally
            Console.SetOut(original)
        End Try
        Return writer.ToString
    End Function
End Module
