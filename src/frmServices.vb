' Lists two services as owner-drawn rows and, when a registered user taps one, hides the form and
' places a call to that service's fixed number. The constructor sizes the form to the primary
' screen and lines up the bottom navigation buttons. Closing only hides the form, so the shared
' _fServices instance is reused. After a call, bCallPlaced makes the next GotFocus hand focus to
' _fCall.
Imports System.Drawing.Imaging

Public Class frmServices
    Private ServicesOptions() As String
    Private m_itemTitleFont As New Font(FontUsed, 13, FontStyle.Regular)
    Private m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    ''' <summary>
    ''' Zero means not yet measured; the first DrawItem measures the first title drawn and keeps
    ''' that value.
    ''' </summary>
    Private m_TitleHeight As Integer = 0
    Dim bCallPlaced As Boolean = False


    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim sec As Screen = Screen.PrimaryScreen
        ' Screens taller than 700 px reserve a bigger strip and wider button margin, e.g. a 760 px
        ' working area gives a 705 px form instead of 734.
        Dim scroll As Integer = 26
        Dim MarginAboveButtons As Integer = 4
        If sec.WorkingArea.Height > 700 Then
            scroll = 55
            MarginAboveButtons = 7
        End If

        Dim formHeight As Integer = sec.WorkingArea.Height - scroll
        Me.Height = formHeight
        ' The bar is pinned to the form bottom, and each button follows the previous one 5 px to
        ' its right, bottom-aligned MarginAboveButtons above the bar's bottom.
        PictureBox1.Location = New Point(0, formHeight - PictureBox1.Height)
        picHome.Location = New Point(4, PictureBox1.Bottom - picHome.Height - MarginAboveButtons)
        picBuddies.Location = New Point(picHome.Right + 5, PictureBox1.Bottom - picBuddies.Height - MarginAboveButtons)
        picServices.Location = New Point(picBuddies.Right + 5, PictureBox1.Bottom - picServices.Height - MarginAboveButtons)
        picSettings.Location = New Point(picServices.Right + 5, PictureBox1.Bottom - picSettings.Height - MarginAboveButtons)
        picChat.Location = New Point(picSettings.Right + 5, PictureBox1.Bottom - picChat.Height - MarginAboveButtons)

        Me.Text = BrandName & " Services"
    End Sub

    Private Sub frmServices_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        _fServices.Hide()
        ' Cancelling keeps the instance alive so later Show calls reuse it.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Set after a call is placed from this screen. The next time this form gets focus, focus
    ''' passes to the call screen. bCallPlaced stays set until _fCall exists.
    ''' </summary>
    Private Sub frmServices_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If bCallPlaced Then
            If Not _fCall Is Nothing Then
                _fCall.Focus()
                bCallPlaced = False
            End If
        End If
    End Sub

    Private Sub ListBoxServicesOptions_DrawItem(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles ListBoxServicesOptions.DrawItem
        Dim img As New System.Drawing.Imaging.ImageAttributes()
        Dim x As Integer = 3
        Dim y As Integer = 3
        Dim title As String = ""
        ' Clipping to the row bounds keeps the icon and text from spilling into neighbouring rows.
        e.Graphics.SetClip(e.Bounds)
        If ListBoxServicesOptions.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If
        title = Trim(ServicesOptions(e.Index))
        ' The icon is loaded from disk for every row drawn and disposed at the end of this
        ' handler; sVGA picks the image variant.
        Dim bitItem As Bitmap = New Bitmap(sAppPath & "/Images/list_service_music" & sVGA & ".png")
        ' The top-left pixel serves as the transparent color key, so the icon background is not
        ' drawn.
        Dim tColor As Color = bitItem.GetPixel(0, 0)
        img.SetColorKey(tColor, tColor)
        If m_TitleHeight = 0 Then
            m_TitleHeight = CInt(e.Graphics.MeasureString(title, m_itemTitleFont).Height)
        End If
        ' Rows whose index is past the last item get only the background.
        If e.Index <= ListBoxServicesOptions.Items.Count - 1 Then
            Dim rc As Rectangle = New Rectangle(e.Bounds.Left + x, e.Bounds.Top + y, bitItem.Width, bitItem.Height)
            e.Graphics.DrawImage(bitItem, rc, 0, 0, bitItem.Width, bitItem.Height, GraphicsUnit.Pixel, img)
            ' The title starts 10 px right of the icon, level with the icon's top.
            e.Graphics.DrawString(title, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + x + bitItem.Width + 10, e.Bounds.Top + y)
            DrawLine(e)
        End If
        e.Graphics.ResetClip()
        bitItem.Dispose()
        img.Dispose()
    End Sub

    Private Sub ListBoxServicesOptions_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxServicesOptions.MouseUp
        If IsUserRegistered Then
            ' Only rows 0 and 1 place calls; other indices and unregistered users do nothing.
            If (ListBoxServicesOptions.SelectedIndex >= 0) And (ListBoxServicesOptions.SelectedIndex <= 1) Then
                Select Case ListBoxServicesOptions.SelectedIndex
                    Case 0
                        _fServices.Hide()
                        _fHome.sNumberToCall = "2102"
                        CreateCall(_fHome.sNumberToCall, "Devotional")
                        ' Set after CreateCall so the next focus on this form is passed to the
                        ' call screen.
                        bCallPlaced = True
                    Case 1
                        _fServices.Hide()
                        _fHome.sNumberToCall = "2101"
                        CreateCall(_fHome.sNumberToCall, "Music")
                        bCallPlaced = True
                End Select
            End If
        End If
    End Sub

    Private Sub picHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHome.Click
        _fHome.Show()
        _fHome.Activate()
    End Sub

    Private Sub picSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSettings.Click
        ' The settings form is created on first use and afterwards only shown again.
        If _fSettings Is Nothing Then
            _fSettings = New frmSettings()
            _fSettings.Show()
        Else
            _fSettings.Show()
        End If
    End Sub

    Private Sub picBuddies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBuddies.Click
        ' Unlike settings, an existing contacts form is also activated to bring it forward.
        If _fContacts Is Nothing Then
            _fContacts = New frmContacts()
            _fContacts.Show()
        Else
            _fContacts.Show()
            _fContacts.Activate()
        End If
    End Sub

    Private Sub frmServices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        picChat.Visible = False
        ' The order here must match the Select Case indices in MouseUp: 0 calls 2102, 1 calls
        ' 2101.
        ServicesOptions = New String(1) {"Devotional", "Music"}
        ListBoxServicesOptions.Items.Clear()
        ListBoxServicesOptions.DataSource = ServicesOptions
        _fServices.Height = gScreenY
    End Sub
End Class
