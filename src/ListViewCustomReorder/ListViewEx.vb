' Adds drag-to-reorder to a ListView. A mouse press stores the item under the pointer in _itemDnD.
' While that item is set, each mouse move finds the row under the pointer, puts its index in
' LineBefore or LineAfter depending on which half of the row the pointer is in, and invalidates
' the control. After every paint message, WndProc draws a red insertion line with arrowheads at
' the top or bottom edge of that row. Releasing the button moves the dragged item to that spot,
' then clears both indexes, the drag item and the hand cursor.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Namespace ListViewCustomReorder


Public Class ListViewEx
    Inherits ListView

    ''' <summary>
    ''' The Windows paint message, checked after the base class has handled it.
    ''' </summary>
    Private Const WM_PAINT As Integer = &HF

    Public Sub New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub


    ''' <summary>
    ''' -1 means no line. WndProc also ignores any index at or past Items.Count, so an index left
    ''' over after items are removed draws nothing.
    ''' </summary>
    Private _LineBefore As Integer = -1
    Public Property LineBefore() As Integer
        Get
            Return _LineBefore
        End Get
        Set(ByVal Value As Integer)
            _LineBefore = Value
        End Set
    End Property
    Private _LineAfter As Integer = -1
    Public Property LineAfter() As Integer
        Get
            Return _LineAfter
        End Get
        Set(ByVal Value As Integer)
            _LineAfter = Value
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base paint runs first so the line lands on top of the items; drawn earlier, it would
        ' be painted over.
        MyBase.WndProc(m)
        If m.Msg = WM_PAINT Then
            If (LineBefore >= 0 AndAlso LineBefore < Items.Count) Then
                Dim rect As Rectangle = Items(LineBefore).GetBounds(ItemBoundsPortion.Entire)

                DrawInsertionLine(rect.Left, rect.Right, rect.Top)
            End If
            If (LineAfter >= 0 AndAlso LineAfter < Items.Count) Then
                Dim rect As Rectangle = Items(LineAfter).GetBounds(ItemBoundsPortion.Entire)
                DrawInsertionLine(rect.Left, rect.Right, rect.Bottom)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws straight onto a Graphics from CreateGraphics, which is why it runs after the base
    ''' paint. For X1=0, X2=200, Y=20 the line spans x 0 to 199. The left arrowhead is
    ''' (0,16),(7,20),(0,24) and points right, while the right one is (200,16),(192,20),(200,24) and
    ''' points left.
    ''' </summary>
    Private Sub DrawInsertionLine(ByVal X1 As Integer, ByVal X2 As Integer, ByVal Y As Integer)
        Using g As Graphics = Me.CreateGraphics()
            g.DrawLine(Pens.Red, X1, Y, X2 - 1, Y)
            Dim triangleLeft(2) As Point, triangleRight(2) As Point
            triangleLeft(0) = New Point(X1, Y - 4)
            triangleLeft(1) = New Point(X1 + 7, Y)
            triangleLeft(2) = New Point(X1, Y + 4)
            triangleRight(0) = New Point(X2, Y - 4)
            triangleRight(1) = New Point(X2 - 8, Y)
            triangleRight(2) = New Point(X2, Y + 4)
            g.FillPolygon(Brushes.Red, triangleLeft)
            g.FillPolygon(Brushes.Red, triangleRight)
        End Using
    End Sub

    Private _itemDnD As ListViewItem = Nothing
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Nothing when the press is not over an item, so a drag from empty space changes nothing.
        _itemDnD = GetItemAt(e.X, e.Y)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If (_itemDnD Is Nothing) Then
            Return
        End If
        Cursor = Cursors.Hand
        ' Y is clamped to the last pixel row of the last item, so dragging below the list targets
        ' that item: with its bottom at 100 and e.Y at 150, i is 99.
        Dim i As Integer = Math.Min(e.Y, Items(Items.Count - 1).GetBounds(ItemBoundsPortion.Entire).Bottom - 1)
        ' X is fixed at 0 so the hit test works whatever column the pointer is over. Above the
        ' first item it returns Nothing and the line stays where it was.
        Dim dragToItem As ListViewItem = GetItemAt(0, i)
        If (dragToItem Is Nothing) Then
            Return
        End If

        Dim r As Rectangle = dragToItem.GetBounds(ItemBoundsPortion.Entire)
        ' "/" divides as Double, so with Top 40 and Height 17 the split is 48.5: Y 48 marks
        ' before, and Y 49 marks after.
        If (e.Y < r.Top + r.Height / 2) Then
            LineBefore = dragToItem.Index
            LineAfter = -1
        Else
            LineBefore = -1
            LineAfter = dragToItem.Index
        End If

        ' Queues a paint, so WndProc draws the line at its new place.
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If (_itemDnD Is Nothing) Then
            Return
        End If

        Try
            Dim i As Integer = Math.Min(e.Y, Items(Items.Count - 1).GetBounds(ItemBoundsPortion.Entire).Bottom - 1)
            Dim dragToItem As ListViewItem = GetItemAt(0, i)

            If (dragToItem Is Nothing) Then
                Return
            End If

            Dim insertBefore As Boolean
            Dim r As Rectangle = dragToItem.GetBounds(ItemBoundsPortion.Entire)
            If (e.Y < r.Top + r.Height / 2) Then
                insertBefore = True
            Else
                insertBefore = False
            End If

            ' Dropping an item on itself leaves the order unchanged.
            If (_itemDnD IsNot dragToItem) Then
                If insertBefore Then
                    ' Removing first makes dragToItem.Index count without the dragged item. In
                    ' A,B,C,D, dropping A on the top half of C leaves B,C,D with C at 1, so A goes
                    ' in at 1, giving B,A,C,D.
                    Items.Remove(_itemDnD)
                    Items.Insert(dragToItem.Index, _itemDnD)
                Else
                    Items.Remove(_itemDnD)
                    ' Dropping D on the bottom half of A leaves A,B,C with A at 0, so D goes in at
                    ' 1, giving A,D,B,C.
                    Items.Insert(dragToItem.Index + 1, _itemDnD)
                End If
            End If
        Finally
            ' This also runs on the early Return, so later moves without a press do nothing and
            ' the insertion line is cleared.
            LineAfter = -1
            LineBefore = -1
            Invalidate()
            _itemDnD = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
End Namespace
