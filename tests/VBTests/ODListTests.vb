Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization

Public Class ODListTests
    Implements IDisposable
    Private ReadOnly form As New Form
    ''' <summary>
    ''' Each test gets its own list, on a form that Dispose closes.
    ''' </summary>
    Private ReadOnly list As New ClickableList

    ' Hands mouse messages to ODList's WndProc as the window system would.
    Private Class ClickableList
        Inherits ODList
        Public Sub Mouse(msg As Integer, point As Point)
            ' The lParam of a mouse message packs y into the high 16 bits and x into the low 16
            ' bits. For example, point (5, 25) gives 25 << 16 Or 5 = 1638405.
            WndProc(Message.Create(Handle, msg, IntPtr.Zero, New IntPtr(point.Y << 16 Or point.X)))
        End Sub
    End Class

    Public Sub New()
        list.SetBounds(0, 0, 200, 200)
        form.Controls.Add(list)
        ' Showing the form creates the list's window handle, which Mouse and GetItemRectangle
        ' need.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Shared Function Square() As Image
        ' A blank 20×20 bitmap, where only its size matters.
        Return New Bitmap(20, 20)
    End Function

    <Fact>
    Public Sub AddsTextObjectAndImageWithTheirHeights()
        list.Items.Add("text")
        list.Items.Add(New Uri("http://localhost/object"))
        Dim image As Image = Square()
        list.Items.Add("user object", image, 30, Nothing)
        ' The cast reads the base ListBox's own item count, which checks that each Add reached the
        ' underlying list.
        Assert.Equal(3, CType(list, ListBox).Items.Count)
        Assert.Equal({"text", "http://localhost/object", "user object"}, list.Items.Cast(Of ODItem).Select(Function(i) i.ToString()))
        ' The list keeps a copy of the image, not the caller's instance, though with the same
        ' size.
        Assert.NotSame(image, list.Items(2).Image)
        Assert.Equal(image.Size, list.Items(2).Image.Size)
        ' Unset height 13, and 30, each with two 2-pixel borders.
        Assert.Equal({17, 17, 34}, {list.GetItemHeight(0), list.GetItemHeight(1), list.GetItemHeight(2)})
    End Sub

    <Fact>
    Public Sub SortedOrdersByCompareTo()
        For Each text As String In {"Pear", "apple", "Banana"}
            list.Items.Add(text)
        Next
        ' Setting Sorted after the adds reorders the items already there. The result puts "apple"
        ' before "Banana", which is not ordinal case-sensitive order.
        list.Sorted = True
        Assert.Equal({"apple", "Banana", "Pear"}, list.Items.Cast(Of ODItem).Select(Function(i) i.ToString()))
    End Sub

    <Fact>
    Public Sub RemoveAtDisposesTheItemAndIgnoresOutOfRange()
        list.Items.Add("kept")
        list.Items.Add("removed", Square(), 0, New Font(FontFamily.GenericSerif, 12))
        Dim removed As ODItem = list.Items(1)
        ' Indexes 5 and -1 are both out of range. They throw nothing and leave the count at 2.
        list.Items.RemoveAt(5)
        list.Items.RemoveAt(-1)
        Assert.Equal(2, list.Items.Count)
        list.Items.RemoveAt(1)
        Assert.Equal("kept", Assert.Single(list.Items.Cast(Of ODItem)).ToString())
        ' The removed item's image has been disposed, and reading a disposed bitmap's Width throws
        ' ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() removed.Image.Width)
    End Sub

    <Fact>
    Public Sub ImageClickOnlyWhenPressAndReleaseHitOneImage()
        list.Items.Add("first", Square(), 0, Nothing)
        list.Items.Add("second", Square(), 0, Nothing)
        list.Items.Add("no image")
        Dim clicked As New List(Of Integer)
        AddHandler list.ImageClick, Sub(source, e) clicked.Add(e.Index)
        ' Each point sits 5 pixels right of and below the top-left corner of item i's rectangle,
        ' where that item's image is expected to be.
        Dim image As Func(Of Integer, Point) = Function(i) list.GetItemRectangle(i).Location + New Size(5, 5)
        ' Same image; another item's image; off the image; an item with no image.
        For Each pair As Point() In New Point()() {
                New Point() {image(1), image(1)},
                New Point() {image(0), image(1)},
                New Point() {image(0), image(0) + New Size(30, 0)},
                New Point() {image(2), image(2)}}
            ' &H201 is WM_LBUTTONDOWN and &H202 is WM_LBUTTONUP, so each pair is a press followed
            ' by a release.
            list.Mouse(&H201, pair(0))
            list.Mouse(&H202, pair(1))
        Next
        ' Of the four pairs, only the first (press and release on item 1's image) raises
        ' ImageClick.
        Assert.Equal({1}, clicked)
    End Sub

    <Fact>
    Public Sub ConverterRebuildsTheItem()
        Dim item As New ODItem("text", Square(), 24, New Font(FontFamily.GenericSerif, 12))
        ' The InstanceDescriptor describes a constructor call, and Invoke runs it to build a new
        ' item.
        Dim descriptor As InstanceDescriptor = TypeDescriptor.GetConverter(item).ConvertTo(item, GetType(InstanceDescriptor))
        Dim copy As ODItem = descriptor.Invoke()
        ' The four values are compared as strings, and the image width shows that the image was
        ' carried over.
        Assert.Equal({"text", "24", item.Font.ToString(), "20"}, {copy.DisplayText, copy.ItemHeight.ToString(), copy.Font.ToString(), copy.Image.Width.ToString()})
    End Sub
End Class
