' Stand-in for the ARBOControls.PPC.SliderList touch-list control, written from what the
' program's forms call: a list that paints its items top to bottom, scrolls with a vertical
' drag and hands a tap to the tapped item, then raises OnItemFocused.

Public Interface IItem
    Property Tag As Object
End Interface

''' <summary>
''' What every item shares: its list, its tag, its height, painting and tapping.
''' </summary>
Public MustInherit Class ListItem
    Implements IItem

    Protected ReadOnly ParentList As SliderList

    Public Sub New(ByVal list As SliderList)
        Me.ParentList = list
    End Sub

    Public Property Tag As Object Implements IItem.Tag

    Public Property Height As Integer

    ''' <summary>
    ''' The height the item takes at the given width; text items measure their text here.
    ''' </summary>
    Friend Overridable Function Measure(ByVal G As Graphics, ByVal Width As Integer) As Integer
        Return Height
    End Function

    Public MustOverride Sub Paint(ByVal G As Graphics, ByVal Top As Integer, ByVal Width As Integer)

    ''' <summary>
    ''' Position is in the list's coordinates.
    ''' </summary>
    Public Overridable Sub Click(ByVal Position As Point)
    End Sub
End Class

Public Class ImageItem
    Inherits ListItem

    Public Property Picture As Image

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    Friend Overrides Function Measure(ByVal G As Graphics, ByVal Width As Integer) As Integer
        If Picture Is Nothing Then Return Height
        Return Math.Max(Height, Picture.Height)
    End Function

    ''' <summary>
    ''' Centred when the picture fits the width, else drawn from the left edge.
    ''' </summary>
    Public Overrides Sub Paint(ByVal G As Graphics, ByVal Top As Integer, ByVal Width As Integer)
        If Picture Is Nothing Then Return
        Dim left As Integer = 0
        If Picture.Width <= Width Then left = (Width - Picture.Width) \ 2
        G.DrawImage(Picture, left, Top, Picture.Width, Picture.Height)
    End Sub
End Class

Public Class TextItem
    Inherits ListItem

    Protected Const Margin As Integer = 4

    Private _font As Font
    Private _textColor As Color = Color.Empty

    Public Property Text As String = ""
    Public Property Alignment As StringAlignment = StringAlignment.Near
    Public Property AutoStretch As Boolean

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    Public Property Font As Font
        Get
            If _font Is Nothing Then Return ParentList.Font
            Return _font
        End Get
        Set(ByVal value As Font)
            _font = value
        End Set
    End Property

    Public Property TextColor As Color
        Get
            If _textColor.IsEmpty Then Return ParentList.ForeColor
            Return _textColor
        End Get
        Set(ByVal value As Color)
            _textColor = value
        End Set
    End Property

    ''' <summary>
    ''' The space left of and right of the text, for a thumbnail or an icon.
    ''' </summary>
    Protected Overridable ReadOnly Property LeftSpace As Integer
        Get
            Return 0
        End Get
    End Property

    Protected Overridable ReadOnly Property RightSpace As Integer
        Get
            Return 0
        End Get
    End Property

    Protected Function TextWidth(ByVal Width As Integer) As Integer
        Return Math.Max(1, Width - LeftSpace - RightSpace - Margin * 2)
    End Function

    Protected Function TextFormat() As StringFormat
        Dim sf As New StringFormat()
        sf.Alignment = Alignment
        Return sf
    End Function

    ''' <summary>
    ''' The height of everything the item writes, at the given width.
    ''' </summary>
    Protected Overridable Function ContentHeight(ByVal G As Graphics, ByVal Width As Integer) As Integer
        Return CInt(Math.Ceiling(G.MeasureString(Text, Font, TextWidth(Width), TextFormat()).Height)) + Margin * 2
    End Function

    ''' <summary>
    ''' An AutoStretch item, or one whose height was never set, grows to fit its wrapped text.
    ''' </summary>
    Friend Overrides Function Measure(ByVal G As Graphics, ByVal Width As Integer) As Integer
        If AutoStretch Or Height = 0 Then Return Math.Max(Height, ContentHeight(G, Width))
        Return Height
    End Function

    Public Overrides Sub Paint(ByVal G As Graphics, ByVal Top As Integer, ByVal Width As Integer)
        Dim h As Integer = Measure(G, Width)
        Dim textH As Single = G.MeasureString(Text, Font, TextWidth(Width), TextFormat()).Height
        Dim y As Single = Top + Math.Max(Margin, (h - textH) / 2)
        Using b As New SolidBrush(TextColor)
            G.DrawString(Text, Font, b, New RectangleF(LeftSpace + Margin, y, TextWidth(Width), h - (y - Top)), TextFormat())
        End Using
    End Sub

    Protected Shared Sub DrawIcon(ByVal G As Graphics, ByVal icon As Image, ByVal left As Integer, ByVal Top As Integer, ByVal h As Integer)
        If icon IsNot Nothing Then G.DrawImage(icon, left, Top + (h - icon.Height) \ 2, icon.Width, icon.Height)
    End Sub
End Class

''' <summary>
''' A text item with a checked and an unchecked icon. Every change of Checked raises
''' OnItemChecked.
''' </summary>
Public MustInherit Class CheckableItem
    Inherits TextItem

    Private _checked As Boolean

    Public Property IconChecked As Image
    Public Property IconUnchecked As Image

    Public Event OnItemChecked(ByVal Item As IItem, ByVal Checked As Boolean)

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    Public Property Checked As Boolean
        Get
            Return _checked
        End Get
        Set(ByVal value As Boolean)
            If value = _checked Then Return
            _checked = value
            ParentList.Repaint()
            RaiseEvent OnItemChecked(Me, value)
            CheckedChanged()
        End Set
    End Property

    ''' <summary>
    ''' Runs after OnItemChecked was raised for a change.
    ''' </summary>
    Protected Overridable Sub CheckedChanged()
    End Sub

    Protected ReadOnly Property Icon As Image
        Get
            If Checked Then Return IconChecked
            Return IconUnchecked
        End Get
    End Property
End Class

''' <summary>
''' A headline: Thumbnail on the left, Text with HeadlineText under it, and on the right the
''' checked or unchecked icon. A tap on an item that has icons flips Checked.
''' </summary>
Public Class HeadlineCheckItem
    Inherits CheckableItem

    Public Property Thumbnail As Bitmap
    Public Property HeadlineText As String = ""
    Public Property HeadlineFont As Font
    Public Property HeadlineColor As Color = Color.Gray

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    Protected Overrides ReadOnly Property LeftSpace As Integer
        Get
            If Thumbnail Is Nothing Then Return 0
            Return Thumbnail.Width + Margin
        End Get
    End Property

    Protected Overrides ReadOnly Property RightSpace As Integer
        Get
            If Icon Is Nothing Then Return 0
            Return Icon.Width + Margin
        End Get
    End Property

    Private Function HeadlineHeight(ByVal G As Graphics, ByVal Width As Integer) As Integer
        If String.IsNullOrEmpty(HeadlineText) Or HeadlineFont Is Nothing Then Return 0
        Return CInt(Math.Ceiling(G.MeasureString(HeadlineText, HeadlineFont, TextWidth(Width)).Height))
    End Function

    Protected Overrides Function ContentHeight(ByVal G As Graphics, ByVal Width As Integer) As Integer
        Dim h As Integer = MyBase.ContentHeight(G, Width) + HeadlineHeight(G, Width)
        If Thumbnail IsNot Nothing Then h = Math.Max(h, Thumbnail.Height + Margin * 2)
        Return h
    End Function

    Public Overrides Sub Paint(ByVal G As Graphics, ByVal Top As Integer, ByVal Width As Integer)
        Dim h As Integer = Measure(G, Width)
        If Thumbnail IsNot Nothing Then DrawIcon(G, Thumbnail, Margin, Top, h)
        DrawIcon(G, Icon, Width - RightSpace, Top, h)

        Dim hh As Integer = HeadlineHeight(G, Width)
        If hh = 0 Then
            MyBase.Paint(G, Top, Width)
        Else
            Using b As New SolidBrush(TextColor)
                G.DrawString(Text, Font, b, New RectangleF(LeftSpace + Margin, Top + Margin, TextWidth(Width), h - hh - Margin * 2), TextFormat())
            End Using
            Using b As New SolidBrush(HeadlineColor)
                G.DrawString(HeadlineText, HeadlineFont, b, New RectangleF(LeftSpace + Margin, Top + h - hh - Margin, TextWidth(Width), hh))
            End Using
        End If
    End Sub

    Public Overrides Sub Click(ByVal Position As Point)
        If IconChecked IsNot Nothing Or IconUnchecked IsNot Nothing Then Checked = Not Checked
    End Sub
End Class

''' <summary>
''' A radio: its icon on the left, its text beside it. Checking it unchecks the others of its
''' group.
''' </summary>
Public Class RadioItem
    Inherits CheckableItem

    Friend Group As RadioGroupItem

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    Protected Overrides Sub CheckedChanged()
        If Checked And Group IsNot Nothing Then Group.UncheckOthers(Me)
    End Sub

    Protected Overrides ReadOnly Property LeftSpace As Integer
        Get
            If Icon Is Nothing Then Return 0
            Return Icon.Width + Margin
        End Get
    End Property

    Public Overrides Sub Paint(ByVal G As Graphics, ByVal Top As Integer, ByVal Width As Integer)
        DrawIcon(G, Icon, Margin, Top, Measure(G, Width))
        MyBase.Paint(G, Top, Width)
    End Sub

    Public Overrides Sub Click(ByVal Position As Point)
        Checked = True
    End Sub
End Class

''' <summary>
''' The heading of a group of radios. AddSubItem puts each radio straight under the heading,
''' so the radio added last stands first.
''' </summary>
Public Class RadioGroupItem
    Inherits TextItem

    Private ReadOnly items As List(Of IItem)
    Private ReadOnly radios As New List(Of RadioItem)

    Public Sub New(ByVal list As SliderList, ByVal items As List(Of IItem))
        MyBase.New(list)
        Me.items = items
    End Sub

    Public Sub AddSubItem(ByVal radio As RadioItem)
        radio.Group = Me
        radios.Add(radio)
        items.Insert(items.IndexOf(Me) + 1, radio)
        ParentList.Repaint()
    End Sub

    Friend Sub UncheckOthers(ByVal radio As RadioItem)
        For Each other As RadioItem In radios
            If other IsNot radio Then other.Checked = False
        Next
    End Sub
End Class

Public Class SliderList
    Inherits Control

    ' A press that moves less than this is a tap; a vertical move past it is a drag.
    Private Const TapSlop As Integer = 10

    Private ReadOnly _items As New List(Of IItem)
    Private updating As Integer = 0
    Private scroll As Integer = 0

    Private ReadOnly measuring As Graphics = Graphics.FromImage(New Bitmap(1, 1))

    Private pressed As Boolean = False
    Private dragging As Boolean = False
    Private downPoint As Point
    Private downScroll As Integer

    Public Property ShowIndicator As Boolean
    Public Property IndicatorColor As Color = Color.Gray
    Public Property IndicatorBitmap As Image

    Public Event OnItemFocused(ByVal Item As IItem)

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property Items As List(Of IItem)
        Get
            Return _items
        End Get
    End Property

    Public Sub AddItem(ByVal item As IItem)
        _items.Add(item)
        Repaint()
    End Sub

    Public Sub Clear()
        _items.Clear()
        scroll = 0
        Repaint()
    End Sub

    ''' <summary>
    ''' Nothing is repainted between BeginUpdate and EndUpdate.
    ''' </summary>
    Public Sub BeginUpdate()
        updating += 1
    End Sub

    Public Sub EndUpdate()
        If updating > 0 Then updating -= 1
        Repaint()
    End Sub

    Friend Sub Repaint()
        If updating = 0 Then Invalidate()
    End Sub

    ''' <summary>
    ''' The tops of the items in the list's coordinates, and their heights, as now scrolled.
    ''' Items are measured on a bitmap's Graphics, which needs no window handle: the designer
    ''' sets TopIndex before the list has a parent.
    ''' </summary>
    Private Function Layout(ByRef heights As Integer()) As Integer()
        Dim tops(_items.Count - 1) As Integer
        ReDim heights(_items.Count - 1)
        Dim y As Integer = -scroll
        For i As Integer = 0 To _items.Count - 1
            tops(i) = y
            heights(i) = CType(_items(i), ListItem).Measure(measuring, ClientSize.Width)
            y += heights(i)
        Next
        Return tops
    End Function

    Private Function MaxScroll() As Integer
        Dim heights As Integer() = Nothing
        Layout(heights)
        Return Math.Max(0, heights.Sum() - ClientSize.Height)
    End Function

    ''' <summary>
    ''' The index of the first item that shows at the top; setting it scrolls that item there.
    ''' </summary>
    Public Property TopIndex As Integer
        Get
            Dim heights As Integer() = Nothing
            Dim tops As Integer() = Layout(heights)
            For i As Integer = 0 To tops.Length - 1
                If tops(i) + heights(i) > 0 Then Return i
            Next
            Return 0
        End Get
        Set(ByVal value As Integer)
            Dim heights As Integer() = Nothing
            Dim tops As Integer() = Layout(heights)
            If value >= 0 And value < tops.Length Then
                scroll = Math.Min(MaxScroll(), Math.Max(0, scroll + tops(value)))
            End If
            Repaint()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim G As Graphics = e.Graphics
        G.Clear(BackColor)
        Dim heights As Integer() = Nothing
        Dim tops As Integer() = Layout(heights)
        Dim total As Integer = heights.Sum()
        For i As Integer = 0 To _items.Count - 1
            If tops(i) + heights(i) > 0 And tops(i) < ClientSize.Height Then
                CType(_items(i), ListItem).Paint(G, tops(i), ClientSize.Width)
            End If
        Next

        ' The scroll-position mark on the right edge, while the content is taller than the list.
        If ShowIndicator And total > ClientSize.Height Then
            Dim markH As Integer = Math.Max(10, ClientSize.Height * ClientSize.Height \ total)
            If IndicatorBitmap IsNot Nothing Then markH = IndicatorBitmap.Height
            Dim markY As Integer = CInt((ClientSize.Height - markH) * scroll / (total - ClientSize.Height))
            If IndicatorBitmap IsNot Nothing Then
                G.DrawImage(IndicatorBitmap, ClientSize.Width - IndicatorBitmap.Width, markY, IndicatorBitmap.Width, markH)
            Else
                Using b As New SolidBrush(IndicatorColor)
                    G.FillRectangle(b, ClientSize.Width - 4, markY, 4, markH)
                End Using
            End If
        End If
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        pressed = True
        dragging = False
        downPoint = e.Location
        downScroll = scroll
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        If pressed Then
            If Math.Abs(e.Y - downPoint.Y) > TapSlop Then dragging = True
            If dragging Then
                scroll = Math.Min(MaxScroll(), Math.Max(0, downScroll - (e.Y - downPoint.Y)))
                Invalidate()
            End If
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        Dim tap As Boolean = pressed And Not dragging And Math.Abs(e.X - downPoint.X) <= TapSlop And Math.Abs(e.Y - downPoint.Y) <= TapSlop
        pressed = False
        dragging = False
        MyBase.OnMouseUp(e)
        If tap And Enabled Then TapAt(e.Location)
    End Sub

    ''' <summary>
    ''' Hands the tap to the item under it, repaints, then raises OnItemFocused with that item.
    ''' </summary>
    Private Sub TapAt(ByVal Position As Point)
        Dim hit As ListItem = Nothing
        Dim heights As Integer() = Nothing
        Dim tops As Integer() = Layout(heights)
        For i As Integer = 0 To tops.Length - 1
            If Position.Y >= tops(i) And Position.Y < tops(i) + heights(i) Then
                hit = CType(_items(i), ListItem)
                Exit For
            End If
        Next
        If hit Is Nothing Then Return
        hit.Click(Position)
        ' The tapped item shows what its Click changed before the program acts on the tap.
        Refresh()
        RaiseEvent OnItemFocused(hit)
    End Sub
End Class
