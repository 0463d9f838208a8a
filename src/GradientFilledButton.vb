Imports System.Drawing.Drawing2D

''' <summary>
''' A button painted with a gradient from StartColor to EndColor in FillDirection, with its text
''' centred in ForeColor.
''' </summary>
Public Class GradientFilledButton
    Inherits Control

    Private m_StartColor As Color = Color.LightGray
    Private m_EndColor As Color = Color.DimGray
    Private m_FillDirection As GradientFill.FillDirection = GradientFill.FillDirection.TopToBottom

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property StartColor() As Color
        Get
            Return m_StartColor
        End Get
        Set(ByVal value As Color)
            m_StartColor = value
            Invalidate()
        End Set
    End Property

    Public Property EndColor() As Color
        Get
            Return m_EndColor
        End Get
        Set(ByVal value As Color)
            m_EndColor = value
            Invalidate()
        End Set
    End Property

    Public Property FillDirection() As GradientFill.FillDirection
        Get
            Return m_FillDirection
        End Get
        Set(ByVal value As GradientFill.FillDirection)
            m_FillDirection = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Width > 0 AndAlso Height > 0 Then
            Dim mode As LinearGradientMode = If(m_FillDirection = GradientFill.FillDirection.LeftToRight, LinearGradientMode.Horizontal, LinearGradientMode.Vertical)
            Using brush As New LinearGradientBrush(ClientRectangle, m_StartColor, m_EndColor, mode)
                e.Graphics.FillRectangle(brush, ClientRectangle)
            End Using
        End If
        TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, Color.Gray), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
