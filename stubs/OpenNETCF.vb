' Stand-in for OpenNETCF.Windows.Forms (owner-drawn ListBox2) and OpenNETCF.Phone (the device's phone),
' written for the desktop from what the program uses: ListBox2 is an owner-drawn, vertically scrolling
' list that raises DrawItem for each visible row, and Phone.MakeCall writes the number to the console.

Imports System.ComponentModel

Namespace OpenNETCF.Phone

    ' The device's phone: "dials" by writing the number to the console.
    Public Class Phone
        ''' <summary>
        ''' Unlike the OpenNETCF Phone.MakeCall, which asks the device's phone to place a voice call
        ''' to the number, this places no call; it only writes the number to the console.
        ''' </summary>
        Public Shared Sub MakeCall(ByVal number As String)
            Console.WriteLine("Phone.MakeCall: " & number)
        End Sub
    End Class

End Namespace

Namespace OpenNETCF.Windows.Forms

    Public Enum DrawMode
        Normal
        OwnerDrawFixed
        OwnerDrawVariable
    End Enum

    ' One row of a ListBox2.
    Public Class ListItem
        Inherits Component

        Public Property Text As String = ""
        Public Property Font As Font
        Public Property ForeColor As Color
        Public Property ImageIndex As Integer
        Public Property Tag As Object

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Delegate Sub DrawItemEventHandler(ByVal sender As Object, ByVal e As DrawItemEventArgs)

    Public Class DrawItemEventArgs
        Inherits EventArgs

        Private ReadOnly _graphics As Graphics
        Private ReadOnly _bounds As Rectangle
        Private ReadOnly _index As Integer

        Public Sub New(ByVal graphics As Graphics, ByVal bounds As Rectangle, ByVal index As Integer)
            _graphics = graphics
            _bounds = bounds
            _index = index
        End Sub

        Public ReadOnly Property Graphics As Graphics
            Get
                Return _graphics
            End Get
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return _bounds
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return _index
            End Get
        End Property

        Public Sub DrawBackground(ByVal backColor As Color)
            Using brush As New SolidBrush(backColor)
                _graphics.FillRectangle(brush, _bounds)
            End Using
        End Sub
    End Class

    ' The rows of a ListBox2; every change repaints the list.
    Public Class ListItemCollection
        Private ReadOnly _owner As ListBox2
        Private ReadOnly _items As New List(Of ListItem)

        Friend Sub New(ByVal owner As ListBox2)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ListItem
            Get
                Return _items(index)
            End Get
        End Property

        ' A ListItem is added as is; anything else becomes a ListItem with its text.
        Public Sub Add(ByVal item As Object)
            AddQuietly(item)
            _owner.OnItemsChanged()
        End Sub

        Public Sub Clear()
            _items.Clear()
            _owner.OnItemsChanged()
        End Sub

        Friend Sub AddQuietly(ByVal item As Object)
            Dim listItem As ListItem = TryCast(item, ListItem)
            If listItem Is Nothing Then
                listItem = New ListItem()
                If item IsNot Nothing Then listItem.Text = item.ToString()
            End If
            _items.Add(listItem)
        End Sub

        Friend Sub ClearQuietly()
            _items.Clear()
        End Sub
    End Class

    ' An owner-drawn, vertically scrolling list: DrawItem is raised for each visible row.
    Public Class ListBox2
        Inherits System.Windows.Forms.Control

        Private ReadOnly _items As ListItemCollection
        Private WithEvents _scrollBar As VScrollBar
        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _itemHeight As Integer = 30
        Private _selectedIndex As Integer = -1

        Public Event DrawItem As DrawItemEventHandler
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            _items = New ListItemCollection(Me)
            _scrollBar = New VScrollBar()
            _scrollBar.Dock = DockStyle.Right
            _scrollBar.Visible = False
            _scrollBar.TabStop = False
            Controls.Add(_scrollBar)
        End Sub

        Public ReadOnly Property Items As ListItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Property DrawMode As DrawMode = DrawMode.Normal
        Public Property EvenItemColor As Color
        Public Property ImageList As ImageList
        Public Property LineColor As Color
        Public Property ShowLines As Boolean
        Public Property WrapText As Boolean

        Public Property ItemHeight As Integer
            Get
                Return _itemHeight
            End Get
            Set(ByVal value As Integer)
                If value > 0 Then
                    _itemHeight = value
                    OnItemsChanged()
                End If
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                Rebind()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                _displayMember = value
                If _dataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        ' Values outside -1..Count-1 are ignored.
        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= _items.Count Then Return
                If value = _selectedIndex Then Return
                _selectedIndex = value
                Invalidate()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ' Rebuilds Items from DataSource (scrolled back to the top); a DataTable is read through its DefaultView.
        Private Sub Rebind()
            _items.ClearQuietly()
            SelectedIndex = -1
            _scrollBar.Value = 0
            Dim source As Object = _dataSource
            If TypeOf source Is DataTable Then source = DirectCast(source, DataTable).DefaultView
            If TypeOf source Is IEnumerable Then
                For Each element As Object In DirectCast(source, IEnumerable)
                    Dim item As New ListItem()
                    item.Text = GetItemText(element)
                    item.Tag = element
                    _items.AddQuietly(item)
                Next
            End If
            OnItemsChanged()
        End Sub

        Private Function GetItemText(ByVal element As Object) As String
            Dim value As Object = element
            Dim row As DataRowView = TryCast(element, DataRowView)
            If row IsNot Nothing Then
                Dim columns As DataColumnCollection = row.DataView.Table.Columns
                If _displayMember <> "" AndAlso columns.Contains(_displayMember) Then
                    value = row(_displayMember)
                ElseIf columns.Count > 0 Then
                    value = row(0)
                End If
            ElseIf _displayMember <> "" AndAlso element IsNot Nothing Then
                Dim prop As Reflection.PropertyInfo = element.GetType().GetProperty(_displayMember)
                If prop IsNot Nothing Then value = prop.GetValue(element, Nothing)
            End If
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return value.ToString()
        End Function

        ' Called whenever the rows change: keeps the selection in range, the scroll bar up to date, and repaints.
        Friend Sub OnItemsChanged()
            If _selectedIndex >= _items.Count Then SelectedIndex = -1
            UpdateScrollBar()
            Invalidate()
        End Sub

        Private Sub UpdateScrollBar()
            Dim total As Integer = _items.Count * _itemHeight
            Dim visibleHeight As Integer = ClientSize.Height
            If total > visibleHeight AndAlso visibleHeight > 0 Then
                _scrollBar.Minimum = 0
                _scrollBar.Maximum = total - 1
                _scrollBar.LargeChange = visibleHeight
                _scrollBar.SmallChange = _itemHeight
                If _scrollBar.Value > total - visibleHeight Then _scrollBar.Value = total - visibleHeight
                _scrollBar.Visible = True
            Else
                _scrollBar.Value = 0
                _scrollBar.Visible = False
            End If
        End Sub

        Private ReadOnly Property ScrollOffset As Integer
            Get
                If _scrollBar.Visible Then Return _scrollBar.Value
                Return 0
            End Get
        End Property

        Private ReadOnly Property ItemWidth As Integer
            Get
                If _scrollBar.Visible Then Return ClientSize.Width - _scrollBar.Width
                Return ClientSize.Width
            End Get
        End Property

        Private Sub ScrollTo(ByVal offset As Integer)
            If Not _scrollBar.Visible Then Return
            Dim maxOffset As Integer = _scrollBar.Maximum - _scrollBar.LargeChange + 1
            _scrollBar.Value = Math.Max(0, Math.Min(maxOffset, offset))
        End Sub

        Private Sub _scrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _scrollBar.ValueChanged
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            UpdateScrollBar()
            MyBase.OnResize(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim offset As Integer = ScrollOffset
            Dim width As Integer = ItemWidth
            If _items.Count > 0 Then
                Dim first As Integer = offset \ _itemHeight
                Dim last As Integer = Math.Min(_items.Count - 1, (offset + ClientSize.Height - 1) \ _itemHeight)
                For i As Integer = first To last
                    Dim bounds As New Rectangle(0, i * _itemHeight - offset, width, _itemHeight)
                    If DrawItemEvent IsNot Nothing Then
                        RaiseEvent DrawItem(Me, New DrawItemEventArgs(g, bounds, i))
                    Else
                        DrawPlainItem(g, bounds, i)
                    End If
                Next
            End If
            ' The area below the last row.
            Dim bottom As Integer = _items.Count * _itemHeight - offset
            If bottom < ClientSize.Height Then
                g.ResetClip()
                Using brush As New SolidBrush(BackColor)
                    g.FillRectangle(brush, 0, Math.Max(0, bottom), width, ClientSize.Height - Math.Max(0, bottom))
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        ' Used when no DrawItem handler is attached.
        Private Sub DrawPlainItem(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal index As Integer)
            Dim item As ListItem = _items(index)
            Dim back As Color = BackColor
            Dim fore As Color = ForeColor
            If index = _selectedIndex Then
                back = SystemColors.Highlight
                fore = SystemColors.HighlightText
            End If
            Using brush As New SolidBrush(back)
                g.FillRectangle(brush, bounds)
            End Using
            TextRenderer.DrawText(g, item.Text, If(item.Font, Font), bounds, fore,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        ' Selects the row under a left tap before the MouseDown/MouseUp events reach the program.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso e.X < ItemWidth Then
                Dim row As Integer = (e.Y + ScrollOffset) \ _itemHeight
                If e.Y >= 0 AndAlso row < _items.Count Then SelectedIndex = row
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            ScrollTo(ScrollOffset - (e.Delta \ 120) * _itemHeight)
            MyBase.OnMouseWheel(e)
        End Sub

    End Class

End Namespace
