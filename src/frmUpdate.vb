Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class frmUpdate
#Region "Declarations"

    ''' <summary>
    ''' The download runs through shared state. The request, the response and the file stream are
    ''' set in gfbUpdate_Click and ResponseReceived, then read and closed by OnDataRead on the
    ''' callback threads.
    ''' </summary>
    Dim m_req As Net.HttpWebRequest
    Dim m_resp As Net.HttpWebResponse
    Dim m_fs As FileStream
    ''' <summary>
    ''' Set only when Load finds a mandatory version. It makes closing or declining the form offer
    ''' to quit the whole dialer instead of just hiding the update form.
    ''' </summary>
    Dim IsMandatory As Boolean = False
    Dim IsError As Boolean = False
    ''' <summary>
    ''' Set True when the download starts. The error paths reset it, but a successful finish leaves
    ''' it True, so Closing cancels the close and only the IsInstalled check lets the application
    ''' exit.
    ''' </summary>
    Dim IsDownLoading As Boolean = False
    Dim IsInstalled As Boolean = False
    Dim sDownloadedFileName As String = ""

    ''' <summary>
    ''' VB array bounds make this DataBlockSize + 1 bytes long. Each read asks for only
    ''' DataBlockSize of them.
    ''' </summary>
    Dim dataBuffer() As Byte
    Const DataBlockSize As Integer = 65536

    ''' <summary>
    ''' These three carry values from the download threads to the EventHandler callbacks run through
    ''' Invoke, since those delegates take no payload of their own.
    ''' </summary>
    Dim m_Status As String
    Dim pbVal As Integer
    Dim maxVal As Integer

    Dim CurrentVer As Double = 0
    Dim MinVer As Double = 0
    Dim RecVer As Double = 0
    Dim RecVerString As String = ""
    'shell execute
    Public Const GWL_STYLE As Integer = -16
    Public Const GWL_EXSTYLE As Integer = -20
    Public Const GWL_USERDATA As Integer = -21
    Public Const GWL_ID As Integer = -12
    Public Const WS_BORDER As Integer = &H800000
    Public Const WS_CAPTION As Integer = &HC00000

    ''' <summary>
    ''' A class with sequential layout passed ByVal marshals as a pointer to this block. This
    ''' matches the reference parameter ShellExecuteEx expects.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Class SHELLEXECUTEEX
        Public cbSize As UInt32
        Public fMask As UInt32
        Public hwnd As IntPtr
        Public lpVerb As IntPtr
        Public lpFile As IntPtr
        Public lpParameters As IntPtr
        Public lpDirectory As IntPtr

        Public nShow As Int32
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As IntPtr
        Public hkeyClass As IntPtr
        Public dwHotKey As UInt32
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Class

    Declare Function ShellExecute Lib "coredll" Alias "ShellExecuteEx" (ByVal ex As SHELLEXECUTEEX) As Integer

    Declare Function LocalAlloc Lib "coredll" (ByVal flags As Integer, ByVal size As Integer) As IntPtr
    Declare Sub LocalFree Lib "coredll" (ByVal ptr As IntPtr)

    Public Declare Function GetCapture Lib "coredll" () As IntPtr

    Declare Function MoveWindow Lib "coredll" (ByVal hWnd As IntPtr, ByVal X As Int32, ByVal Y As Int32, ByVal Width As Int32, ByVal Height As Int32, ByVal Repaint As Boolean) As IntPtr

    Declare Function GetWindowLong Lib "coredll" (ByVal hWnd As IntPtr, ByVal nItem As Int32) As Int32
    Declare Sub SetWindowLong Lib "coredll" (ByVal hWnd As IntPtr, ByVal nItem As Int32, ByVal nValue As Int32)

#End Region

#Region "Form Handling"

    ''' <summary>
    ''' Decides what closing means. It refuses during a download, asks to quit for a mandatory
    ''' update, and otherwise hides the update form. It shows settings unless the form was opened on
    ''' its own. The IsInstalled check runs after every branch, even a cancelled one.
    ''' </summary>
    Private Sub frmUpdate_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If IsDownLoading Then
            e.Cancel = True
        ElseIf IsMandatory Then
            If MessageBox.Show("This will close " + gMessageTitle + " dialer." + Chr(13) + Chr(10) + "Are you sure?", _
            "Quit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                CloseHook()
                m_LineMonitor.ShutDown()
                ShutDown()
                Application.Exit()
            Else
                e.Cancel = True
            End If
        ElseIf isOnlyUpdateForm = True Then
            _fSoftwareUpdate.TopMost = False
            _fSoftwareUpdate.Close()
        Else
            _fSoftwareUpdate.TopMost = False
            _fSoftwareUpdate.Close()
            _fSettings.Show()
        End If
        ' Reached through AllDone's Me.Close, after the installer has been launched.
        If IsInstalled Then
            CloseHook()
            m_LineMonitor.ShutDown()
            ShutDown()
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Reads the version comparison unless the form was opened on its own. It then shapes the
    ''' labels and buttons for each outcome.
    ''' </summary>
    Private Sub frmUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        gfbUpdate.FillDirection = GalnoRo.GradientFill.FillDirection.TopToBottom
        gfbOption.FillDirection = GradientFill.FillDirection.TopToBottom
        If Not isOnlyUpdateForm Then GetVersionInfo()
        Select Case VersionRequired
            Case VersionComparison.Same
                ' When opened only to update and nothing is newer, the form closes at once instead
                ' of showing a message.
                If isOnlyUpdateForm Then
                    _fSoftwareUpdate.TopMost = False
                    _fSoftwareUpdate.Close()
                Else
                    lblInfo.Text = "You are running latest version of Mobile Dialer(" + RecVersionString + ")."
                    lblMan.Visible = False
                    lblRec.Visible = False
                    gfbUpdate.Visible = False
                    gfbOption.Visible = False
                    _fSoftwareUpdate.TopMost = False
                End If
            Case VersionComparison.Mandatory
                lblInfo.Text = "A new version ( " + RecVersionString + " ) of Mobile Dialer is available."
                IsMandatory = True
                lblMan.Visible = True
                lblRec.Visible = True
                gfbUpdate.Visible = True
                gfbOption.Visible = True
                gfbOption.Text = "Don't upgrade"
            Case VersionComparison.Optional
                lblInfo.Text = "A new version ( " + RecVersionString + " ) of Mobile Dialer is available."
                lblMan.Visible = False
                lblRec.Visible = True
                ' lblMan is hidden, so the recommended label moves up into its place.
                lblRec.Location = lblMan.Location
                gfbUpdate.Visible = True
                gfbOption.Visible = True
                gfbOption.Text = "Upgrade later"
            Case VersionComparison.Error
                IsError = True
                lblInfo.Text = "Error retrieving version info."
                lblMan.Visible = False
                lblRec.Visible = False
                gfbUpdate.Visible = False
                gfbOption.Visible = False
                _fSoftwareUpdate.TopMost = False
        End Select
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke and shows the text staged in m_Status.
    ''' </summary>
    Private Sub SetStatus(ByVal sender As Object, ByVal e As System.EventArgs)
        lblInfo.Text = m_Status
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Callable from any thread. It stores the text, then marshals onto lblInfo's thread, because
    ''' controls are touched only there.
    ''' </summary>
    Private Sub SetStatus(ByVal Status As String)
        m_Status = Status
        lblInfo.Invoke(New EventHandler(AddressOf SetStatus))
    End Sub

    Public Sub UpdateProgressValue(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clamped because the received total can pass the bar's maximum. For example, when no
        ' length was sent the maximum stays unchanged while pbVal keeps growing by each chunk.
        pbProgress.Value = Math.Min(pbVal, pbProgress.Maximum)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub SetProgressMax(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A server that sends no length gives -1, and the bar keeps its maximum.
        If maxVal > 0 Then pbProgress.Maximum = maxVal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Function GetCurrentDirectory() As String
        ' This is the folder of the running assembly's first module, not the process working
        ' directory. The download is saved there and launched from there.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)
    End Function

    Private Sub gfbUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbUpdate.Click
        IsDownLoading = True
        If UpdateUrl <> "" Then
            ' Keeps the last URL segment as the file name, so ".../files/setup.cab" gives
            ' "setup.cab". An empty UpdateUrl leaves the name empty.
            sDownloadedFileName = Path.GetFileName(UpdateUrl.Substring(UpdateUrl.LastIndexOf("/") + 1))
        End If
        gfbUpdate.Enabled = False
        pbProgress.Visible = True
        Dim sw As System.IO.StreamWriter = Nothing
        ' Creates or truncates an empty file named "update" in sAppPath before the request starts.
        sw = New System.IO.StreamWriter(sAppPath + "\update", False, Encoding.UTF8)
        sw.Close()
        m_req = DirectCast(Net.HttpWebRequest.Create(UpdateUrl), Net.HttpWebRequest)
        ' The response arrives on another thread in ResponseReceived. The button stays disabled so
        ' a second request cannot start.
        m_req.BeginGetResponse(AddressOf ResponseReceived, Nothing)
    End Sub

    ''' <summary>
    ''' Completes the request, sizes the progress bar from ContentLength and creates the target
    ''' file. It then starts the first chunked read. Any failure here is logged, and the form is
    ''' closed or the application exited.
    ''' </summary>
    Public Sub ResponseReceived(ByVal res As IAsyncResult)
        Try
            m_resp = DirectCast(m_req.EndGetResponse(res), Net.HttpWebResponse)
            dataBuffer = New Byte(DataBlockSize) {}
            ' ContentLength is -1 when the server sends no length, and SetProgressMax then ignores
            ' it.
            maxVal = Fix(m_resp.ContentLength)
            pbProgress.Invoke(New EventHandler(AddressOf SetProgressMax))
            m_fs = New FileStream(GetCurrentDirectory() & "\" & sDownloadedFileName, FileMode.Create)
            ' Each read completes in OnDataRead, which issues the next read, so the reads chain
            ' one after another.
            m_resp.GetResponseStream().BeginRead(dataBuffer, 0, DataBlockSize, AddressOf OnDataRead, Me)
        Catch ex As Exception
            ErrorLog.Append(ex.Message, ex.StackTrace)
            MessageBox.Show("Error Downloading File")
            IsDownLoading = False
            ' This runs on the response's thread, so the form's own thread quits or closes it.
            If IsMandatory Then
                Invoke(New MethodInvoker(Sub()
                                             CloseHook()
                                             m_LineMonitor.ShutDown()
                                             ShutDown()
                                             Application.Exit()
                                         End Sub))
            Else
                Invoke(New MethodInvoker(AddressOf Close))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each call writes one chunk and advances the total, then either reads again or finishes. A
    ''' read of zero bytes marks the end. For a 150000-byte file, chunks of 65536, 65536 and 18928
    ''' arrive, then 0, and pbVal equals maxVal.
    ''' </summary>
    Public Sub OnDataRead(ByVal res As IAsyncResult)
        Try
            Dim bytesRead As Integer = m_resp.GetResponseStream().EndRead(res)
            ' A read may return fewer bytes than requested, so only bytesRead bytes are written.
            m_fs.Write(dataBuffer, 0, bytesRead)
            pbVal += bytesRead
            pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))
            If bytesRead > 0 Then
                m_resp.GetResponseStream().BeginRead(dataBuffer, 0, _
                                  DataBlockSize, AddressOf OnDataRead, Me)
            Else
                ' A connection that closes early also ends the reads, short of the length sent.
                If maxVal > 0 AndAlso pbVal < maxVal Then Throw New IOException("The download ended early.")
                m_fs.Close()
                m_fs = Nothing
                m_resp.Close()
                ' AllDone runs on the form's thread because it launches the file and closes the
                ' form.
                Invoke(New EventHandler(AddressOf AllDone))
            End If
        Catch ex As Exception
            ' A broken download keeps no half-written file open; the form closes, and for a mandatory
            ' update its closing asks whether to quit.
            ErrorLog.Append(ex.Message, ex.StackTrace)
            If Not m_fs Is Nothing Then
                m_fs.Close()
                m_fs = Nothing
            End If
            ' Closed on every failure so the connection is released. m_fs above is closed only if
            ' it still exists, since success nulls it.
            m_resp.Close()
            MessageBox.Show("Error Downloading File")
            IsDownLoading = False
            Invoke(New MethodInvoker(AddressOf Close))
        End Try
    End Sub

    ''' <summary>
    ''' Launches the downloaded file through the shell. It then marks the install and closes the
    ''' form, which makes Closing exit the application.
    ''' </summary>
    Private Sub AllDone(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.Default
        Dim filename As String = GetCurrentDirectory() & "\" & sDownloadedFileName
        ' UTF-16 uses two bytes per character plus a two-byte terminator. A 10-character path
        ' needs 22 bytes, of which 20 are copied.
        Dim u As Int32 = 2 * filename.Length + 2
        ' Flag &H40 zero-fills the block, so the two uncopied bytes form the string terminator.
        Dim p As IntPtr = LocalAlloc(&H40, u)
        Marshal.Copy(System.Text.Encoding.Unicode.GetBytes(filename), 0, p, u - 2)

        Dim see As New SHELLEXECUTEEX()
        ' 60 bytes is the size of the fields above with 4-byte pointers: three 4-byte integers
        ' plus twelve pointers.
        see.cbSize = Convert.ToUInt32(60)
        see.dwHotKey = Convert.ToUInt32(0)
        see.fMask = Convert.ToUInt32(0)
        see.hIcon = IntPtr.Zero
        see.hInstApp = IntPtr.Zero
        see.hProcess = IntPtr.Zero
        see.lpClass = IntPtr.Zero
        see.lpDirectory = IntPtr.Zero
        see.lpIDList = IntPtr.Zero
        see.lpParameters = IntPtr.Zero
        see.lpVerb = IntPtr.Zero
        ' 1 shows the launched window normally.
        see.nShow = 1
        see.lpFile = p

        ShellExecute(see)
        ' Freed straight after the call returns, so the shell must have finished reading the path
        ' by then.
        LocalFree(p)
        IsInstalled = True
        Me.Close()
    End Sub

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Text = BrandName & " Software update"
    End Sub

#Region "Navigation"
    ''' <summary>
    ''' The decline button mirrors Closing. It does nothing during a download, asks to quit on a
    ''' mandatory update, and otherwise hides the update form and returns to settings unless the
    ''' form was opened alone.
    ''' </summary>
    Private Sub gfbOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbOption.Click
        If IsDownLoading = False Then
            If IsMandatory Then
                If MessageBox.Show("This will close " + gMessageTitle + " dialer." + Chr(13) + Chr(10) + "Are you sure?", _
                "Quit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    CloseHook()
                    m_LineMonitor.ShutDown()
                    ShutDown()
                    Application.Exit()
                End If
            ElseIf isOnlyUpdateForm = True Then
                _fSoftwareUpdate.TopMost = False
                _fSoftwareUpdate.Close()
            Else
                _fSoftwareUpdate.TopMost = False
                _fSoftwareUpdate.Close()
                _fSettings.Show()
            End If
        End If
    End Sub
#End Region
End Class
