' Shows the call history stored in the local SQL Server Compact table U_Calls as an owner-drawn
' list, with three gradient buttons that switch between all calls, outgoing calls and incoming
' missed calls. On activation the missed view is chosen when the home form's call-log label has
' text, otherwise the full view. FillCalls loads the chosen rows into the shared DataSet ds, binds
' the list to it and restyles the buttons. DrawItem and MouseUp then read rows back from ds by
' list index, so ds and the list's data source must stay in step. Tapping a row hides this form
' and places a call; closing only hides the form and refreshes the home view.
Imports System.Diagnostics.SymbolStore
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
Imports OpenNETCF.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Pen
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging


Public Class frmCallLog

    ''' <summary>
    ''' Replaced with a new DataSet on every FillCalls, then read by DrawItem and MouseUp through
    ''' the list index.
    ''' </summary>
    Private ds As DataSet
    ''' <summary>
    ''' Scratch values that DrawItem overwrites for each row it paints; they carry nothing from one
    ''' item to the next.
    ''' </summary>
    Private m_CalledName As String = ""
    Private m_CallDate As String = ""
    Private m_CallType As String = ""
    Private m_IsMissed As Boolean = False
    ''' <summary>
    ''' The fonts without a trailing 1 are used when gScreenX is 240 and the ones with it otherwise;
    ''' both pairs now have the same sizes.
    ''' </summary>
    Private m_itemTitleFont As Font = New Font(FontUsed, 10, FontStyle.Regular)
    Private m_itemTitleFont1 As Font = New Font(FontUsed, 10, FontStyle.Regular)
    Private m_itemTitleBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    Private m_itemDetailFont As Font = New Font(FontUsed, 7.5, FontStyle.Regular)
    Private m_itemDetailFont1 As Font = New Font(FontUsed, 7.5, FontStyle.Regular)
    Private m_itemDetailBrush As Brush = New SolidBrush(Color.FromArgb(224, 224, 224))
    Private m_linePen As Pen = New Pen(Color.FromArgb(180, 180, 180))
    ''' <summary>
    ''' Zero means not yet measured; DrawItem measures it once from the first name it draws and
    ''' reuses it, so every date line sits at the same offset below its name.
    ''' </summary>
    Private m_TitleHeight As Integer = 0
    Private bCallPlaced As Boolean = False
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = BrandName & " Call log"

    End Sub

    ''' <summary>
    ''' The list is hidden first so it stays out of sight until FillCalls finds rows and shows it
    ''' again.
    ''' </summary>
    Private Sub frmCallLog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        CallList.Visible = False
        If _fHome.lblCallLog.Text = "" Then
            FillCalls("ALL")
        Else
            FillCalls("MISS")
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the close keeps the form alive so it can be shown again later; the missed-call
    ''' count is recomputed after the update so the home view shows the new figure.
    ''' </summary>
    Private Sub frmCallLog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        UpdateMissedCalls()
        NoOfMissedCalls = CountMissedCall()
        _fCallLog.Hide()
        _fHome.InitialHomeView()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' bCallPlaced is set only after a redial from this list. The next time this form gets focus,
    ''' focus goes to the call form instead.
    ''' </summary>
    Private Sub frmCallLog_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If bCallPlaced Then
            If _fCall IsNot Nothing Then
                _fCall.Focus()
                ' The flag is cleared only when a call form exists, so otherwise the redirect is
                ' tried again at the next focus.
                bCallPlaced = False
            End If
        End If
    End Sub

    Private Sub frmCallLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        gfbAll.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbOut.FillDirection = GradientFill.FillDirection.TopToBottom
        gfbMiss.FillDirection = GradientFill.FillDirection.TopToBottom
    End Sub

    ''' <summary>
    ''' Takes "ALL", "OUT" or "MISS"; each query returns rows newest first, and the drawn rows use
    ''' CalledName and CallTime rather than the Text column the query builds.
    ''' </summary>
    Public Sub FillCalls(ByVal CallType As String)
        Dim cmd As SqlCeCommand
        Dim adapter As SqlCeDataAdapter
        Dim qry As String
        Dim NoCallText As String = ""

        Dim cn As New SqlCeConnection(ConnectionString)

        lblNoCalls.Text = ""

        Select Case CallType
            Case Is = "OUT"
                ' The outgoing label shows the name when it differs from the number, and the
                ' number when the two are equal.
                qry = "Select Id,CallType,IsMissed, Case When CalledNumber <> CalledName Then CalledName When CalledNumber = CalledName Then CalledNumber End + ' ' + Convert(nvarchar,CallTime) As Text, CalledNumber,CallTime,Duration,CalledName From U_Calls Where CallType = 'OUT' Order By CallTime Desc"
                NoCallText = "No Recent Outgoing Calls."
            Case Is = "ALL"
                qry = "Select Id,CallType,IsMissed,CalledNumber +' ' + Convert(nvarchar,CallTime) + ' ' + Duration As Text, CalledNumber,CallTime,Duration,CalledName From U_Calls Order By CallTime Desc"
                NoCallText = "No Recent Calls."
            Case Is = "MISS"
                ' Only incoming rows flagged IsMissed = 1 are listed as missed.
                qry = "Select Id,CallType,IsMissed,IsMissedViewed,CalledNumber +' ' + Convert(nvarchar,CallTime) As Text, CalledNumber,CallTime,CalledName,Duration From U_Calls Where CallType = 'IN' And IsMissed = 1 Order By CallTime Desc"
                NoCallText = "No Recent Missed Calls."
        End Select
        Try
            cmd = New SqlCeCommand(qry, cn)
            adapter = New SqlCeDataAdapter(cmd)

            cmd.CommandType = CommandType.Text
            ds = New System.Data.DataSet

            cmd.Connection.Open()
            adapter.Fill(ds, "Calls")

            ' On a non-empty result, any old items are cleared before binding. SelectedIndex -1
            ' leaves no row highlighted, so MouseUp ignores taps until a row is chosen. The
            ' 240-pixel-wide screen uses 30-pixel rows.
            If ds.Tables("Calls").Rows.Count <> 0 Then
                CallList.Items.Clear()
                CallList.DataSource = ds.Tables(0)
                CallList.Visible = True
                CallList.SelectedIndex = -1
                lblNoCalls.Visible = False
                If gScreenX = 240 Then
                    CallList.ItemHeight = 30
                End If
            Else
                ' On an empty result the view's own message replaces the list.
                lblNoCalls.Text = NoCallText
                CallList.Visible = False
                lblNoCalls.Visible = True
            End If

        Catch ex As Exception
            ErrorLog.Append(ex.Message, ex.StackTrace)
            ' ds no longer holds the rows the list is bound to, so the list is not drawn or tapped.
            CallList.Visible = False
        Finally
            ' The command is disposed and the connection closed whether or not the fill succeeded.
            cmd.Dispose()
            cn.Close()
        End Try
        ' The buttons are restyled even after a failed query, so the highlighted button always
        ' matches the requested view.
        setButtonsBackColor(CallType)
    End Sub

    Private Sub gfbAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbAll.Click
        FillCalls("ALL")
    End Sub

    Private Sub gfbOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbOut.Click
        FillCalls("OUT")
    End Sub

    Private Sub gfbMiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gfbMiss.Click
        FillCalls("MISS")
    End Sub

    ''' <summary>
    ''' Paints one row: background, call-type icon, name, and date formatted like 05-Mar-24 02:30
    ''' PM, all read from ds at e.Index.
    ''' </summary>
    Private Sub CallList_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles CallList.DrawItem
        Dim img As Bitmap
        Dim itemRect As Rectangle
        Dim yMargin As Integer
        Dim xMargin As Integer
        Dim iAttribute As New ImageAttributes
        Dim separator As Bitmap
        Dim zColor As Color
        xMargin = 3
        yMargin = 3

        ' Clipping to the item bounds keeps the drawing from spilling into neighbouring rows.
        e.Graphics.SetClip(e.Bounds)

        ' The selected row gets a lighter gray than the dark background of the others.
        If CallList.SelectedIndex = e.Index Then
            e.DrawBackground(Color.FromArgb(128, 128, 128))
        Else
            e.DrawBackground(Color.FromArgb(33, 33, 36))
        End If

        m_CalledName = Trim(ds.Tables(0).Rows(e.Index)("CalledName"))
        m_CallDate = CDate(ds.Tables(0).Rows(e.Index)("CallTime")).ToString("dd-MMM-yy hh:mm tt")
        m_CallType = Trim(ds.Tables(0).Rows(e.Index)("CallType"))

        ' A missed flag overrides the stored type, so a row with CallType IN and IsMissed true
        ' gets the missed icon.
        If ds.Tables(0).Rows(e.Index)("IsMissed") Then
            m_CallType = "MISS"
        End If

        If m_CallType = "OUT" Then
            ' The sVGA suffix selects the image variant that matches the screen resolution.
            img = New Bitmap(sAppPath & "/Images/list_call_outgoing" & sVGA & ".png")
        ElseIf m_CallType = "IN" Then
            img = New Bitmap(sAppPath & "/Images/list_call_incoming" & sVGA & ".png")
        ElseIf m_CallType = "MISS" Then
            img = New Bitmap(sAppPath & "/Images/list_call_missed" & sVGA & ".png")
        End If

        separator = New Bitmap(sAppPath & "/Images/list_separator_line.png")

        ' Whatever colour sits at the icon's top-left pixel is made transparent, so the icon's
        ' background blends into the row colour.
        zColor = img.GetPixel(0, 0)
        iAttribute.SetColorKey(zColor, zColor)

        If m_TitleHeight = 0 Then
            If gScreenX = 240 Then
                m_TitleHeight = CInt(e.Graphics.MeasureString(m_CalledName, m_itemTitleFont).Height)
            Else
                m_TitleHeight = CInt(e.Graphics.MeasureString(m_CalledName, m_itemTitleFont1).Height)
            End If
        End If

        If e.Index <= CallList.Items.Count - 1 Then
            ' The icon sits 3 pixels in from the top-left, and the text starts 10 pixels past it.
            ' For a 24-pixel-wide icon the text starts at Left + 3 + 24 + 10 = Left + 37, and the
            ' date line at Top + m_TitleHeight + 3.
            itemRect = New Rectangle(e.Bounds.Left + xMargin, e.Bounds.Top + yMargin, img.Width, img.Height)
            e.Graphics.DrawImage(img, itemRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, iAttribute)
            If gScreenX = 240 Then
                e.Graphics.DrawString(m_CalledName, m_itemTitleFont, m_itemTitleBrush, e.Bounds.Left + xMargin + img.Width + 10, e.Bounds.Top + yMargin)
                e.Graphics.DrawString(m_CallDate, m_itemDetailFont, m_itemDetailBrush, e.Bounds.Left + xMargin + img.Width + 10, e.Bounds.Top + m_TitleHeight + yMargin)
            Else
                e.Graphics.DrawString(m_CalledName, m_itemTitleFont1, m_itemTitleBrush, e.Bounds.Left + xMargin + img.Width + 10, e.Bounds.Top + yMargin)
                e.Graphics.DrawString(m_CallDate, m_itemDetailFont1, m_itemDetailBrush, e.Bounds.Left + xMargin + img.Width + 10, e.Bounds.Top + m_TitleHeight + yMargin)
            End If
            DrawLine(e)
        End If

        ' The clip is reset so later painting on the same Graphics is not confined to this row.
        ' The bitmaps are disposed here because they are loaded again for every item painted.
        e.Graphics.ResetClip()
        img.Dispose()
        separator.Dispose()
        iAttribute.Dispose()
    End Sub

    ''' <summary>
    ''' The button for the chosen view gets a DimGray-to-Black gradient and the other two get
    ''' LightGray-to-DimGray. Colours are assigned only when the end colour differs, so a button
    ''' already in the right state is left untouched.
    ''' </summary>
    Public Sub setButtonsBackColor(ByVal ButtonName As String)
        Dim cnt As Integer = 0
        Select Case ButtonName
            Case "ALL"
                If gfbOut.EndColor <> Color.DimGray Then
                    gfbOut.EndColor = Color.DimGray
                    gfbOut.StartColor = Color.LightGray
                    cnt += 1
                End If
                If gfbMiss.EndColor <> Color.DimGray Then
                    gfbMiss.EndColor = Color.DimGray
                    gfbMiss.StartColor = Color.LightGray
                    cnt += 1
                End If
                If gfbAll.EndColor <> Color.Black Then
                    gfbAll.EndColor = Color.Black
                    gfbAll.StartColor = Color.DimGray
                    cnt += 1
                End If
            Case "OUT"
                If gfbAll.EndColor <> Color.DimGray Then
                    gfbAll.EndColor = Color.DimGray
                    gfbAll.StartColor = Color.LightGray
                    cnt += 1
                End If
                If gfbMiss.EndColor <> Color.DimGray Then
                    gfbMiss.EndColor = Color.DimGray
                    gfbMiss.StartColor = Color.LightGray
                    cnt += 1
                End If
                If gfbOut.EndColor <> Color.Black Then
                    gfbOut.EndColor = Color.Black
                    gfbOut.StartColor = Color.DimGray
                    cnt += 1
                End If
            Case "MISS"
                If gfbOut.EndColor <> Color.DimGray Then
                    gfbOut.EndColor = Color.DimGray
                    gfbOut.StartColor = Color.LightGray
                    cnt += 1
                End If
                If gfbAll.EndColor <> Color.DimGray Then
                    gfbAll.EndColor = Color.DimGray
                    gfbAll.StartColor = Color.LightGray
                    cnt += 1
                End If
                If gfbMiss.EndColor <> Color.Black Then
                    gfbMiss.EndColor = Color.Black
                    gfbMiss.StartColor = Color.DimGray
                    cnt += 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A tap with no row selected does nothing.
    ''' </summary>
    Private Sub CallList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CallList.MouseUp
        If CallList.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' The form is hidden before dialing. The number is stored on the home form and then passed
        ' with the name to CreateCall. The flag is set so the next GotFocus sends focus to the
        ' call form.
        _fCallLog.Hide()
        _fHome.sNumberToCall = ds.Tables(0).Rows(CallList.SelectedIndex)("CalledNumber").ToString
        CreateCall(_fHome.sNumberToCall, (ds.Tables(0).Rows(CallList.SelectedIndex)("CalledName").ToString))
        bCallPlaced = True
    End Sub

End Class
