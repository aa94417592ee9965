' Extends ListBox to owner-draw ODItem rows with variable height: an optional image at the left,
' then text in the item's font or the list's font. The base collection is created through
' CreateItemCollection, and OnMeasureItem and OnDrawItem read rows from _Items by index. DrawMode
' is pinned to OwnerDrawVariable, and MultiColumn is reported as False. Sort reorders rows with
' ODItem.CompareTo. WndProc tracks left-button press and release, and raises ImageClick when both
' land on the image area of the same row.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Control.DALDADEX.ODListControl
    <Serializable()> Public Class ODList
        Inherits System.Windows.Forms.ListBox
#Region "Fields"

        ''' <summary>
        ''' Raised only through OnImageClick, from the button-up branch of WndProc.
        ''' </summary>
        Public Event ImageClick(ByVal source As Object, ByVal e As ODImageClickEventArgs)
        Private _Items As ODItems
        ''' <summary>
        ''' Pixel inset shared by drawing, measuring and the image hit test.
        ''' </summary>
        Private ReadOnly _Border As Integer = 2

#End Region

#Region ".ctors"

        ''' <summary>
        ''' DrawMode is set on MyBase because this class's DrawMode setter ignores any value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Mono's ListBox constructor already asked CreateItemCollection for the collection.
            If _Items Is Nothing Then _Items = New ODItems(Me)
            MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable
        End Sub

        ''' <summary>
        ''' Each remaining item is disposed, from last to first, before base disposal; the entries
        ''' stay in the collection.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                For n As Integer = _Items.Count - 1 To 0 Step -1
                    _Items(n).Dispose()
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Items collection"

        ''' <summary>
        ''' Content visibility makes the designer serialize the items themselves, each through
        ''' ODItemConverter.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Shadows ReadOnly Property Items() As ODItems
            Get
                ' The base collection is the instance returned by CreateItemCollection, i.e.
                ' _Items.
                Return CType(MyBase.Items, ODItems)
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
      Protected Overrides Function CreateItemCollection() As System.Windows.Forms.ListBox.ObjectCollection
            ' The base constructor calls this before the body of New runs, so the field is created
            ' here on the first call and reused afterwards; the check in New then keeps the same
            ' instance.
            If _Items Is Nothing Then _Items = New ODItems(Me)
            Return _Items
        End Function

#End Region

#Region "Draw"

        Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
            Try
                MyBase.OnDrawItem(e)

                ' Index is -1 when the list is empty, so nothing more is drawn.
                If e.Index < 0 Then Return

                Dim Brush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(Brush, e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
                Brush.Dispose()

                Dim drawItem As ODItem = _Items(e.Index)
                Dim image As Image = drawItem.Image
                Dim imageWidth As Integer

                If Not image Is Nothing Then
                    imageWidth = image.Width
                    ' The image is drawn at its own size, _Border px in and centred vertically:
                    ' for a 40-px row and a 16-px image, top is Top + 1 + 12.
                    e.Graphics.DrawImage(image, e.Bounds.Left + _Border, e.Bounds.Top + 1 + (e.Bounds.Height - image.Height) \ 2, imageWidth, image.Height)
                End If

                ' A selected row gets a blue fill with alpha 92 over the image, plus an outline.
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    Dim selBrush As System.Drawing.Brush
                    selBrush = New SolidBrush(Color.FromArgb(92, Color.Blue))
                    e.Graphics.FillRectangle(selBrush, e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
                    e.Graphics.DrawRectangle(SystemPens.WindowText, e.Bounds)
                    selBrush.Dispose()
                Else
                    ' Unselected rows get a white outline, which paints over a selection outline
                    ' left from an earlier draw.
                    Dim wPen As New Pen(Color.White)
                    e.Graphics.DrawRectangle(wPen, e.Bounds)
                    wPen.Dispose()
                End If

                ' Draw text

                Dim txt As String = drawItem.ToString
                Dim fnt As Font = drawItem.Font
                If IsNothing(fnt) Then fnt = Font
                Dim stringSize As SizeF = e.Graphics.MeasureString(txt, fnt)
                Dim textBottom As Integer = CInt(stringSize.Height)
                ' Text starts after the image plus _Border (2 px in when there is no image) and is
                ' centred vertically: for a 40-px row and 15-px text, Y + 12.
                e.Graphics.DrawString(txt, fnt, Brushes.Black, e.Bounds.X + imageWidth + _Border, e.Bounds.Y + (e.Bounds.Height - textBottom) \ 2)
                e.DrawFocusRectangle()
            Catch exc As Exception
                ' Any exception is written to debug output and swallowed, leaving the row partly
                ' drawn.
                Debug.WriteLine("Draw error" & exc.Message)
            End Try
        End Sub

#End Region

#Region "Measure"

        ''' <summary>
        ''' Row height is the largest of the base height plus twice the border, the image height
        ''' plus one border, and the text height.
        ''' </summary>
        Protected Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)

            Try
                MyBase.OnMeasureItem(e)

                If e.Index < 0 Then Return

                Dim item As ODItem = _Items(e.Index)

                Dim txt As String = item.ToString
                Dim fnt As Font = item.Font
                If IsNothing(fnt) Then fnt = Font

                Dim stringSize As SizeF = e.Graphics.MeasureString(txt, fnt)

                Dim hMax As Integer = item.ItemHeight
                ' Example: ItemHeight 0 gives 13 + 4 = 17; a 32-px image raises it to 34; 20-px
                ' text stays at 34.
                If hMax = 0 Then hMax = 13
                hMax += _Border * 2

                ' Check image exists and is bigger
                Dim itemImage As Image = item.Image
                If Not (IsNothing(itemImage)) AndAlso itemImage.Height > hMax Then
                    hMax = itemImage.Height + _Border
                End If

                ' Check text exists and is bigger
                If stringSize.Height > hMax Then hMax = CInt(stringSize.Height)

                ' If an exception occurs earlier, this is skipped and the row keeps the height e
                ' carried in.
                e.ItemHeight = hMax
            Catch exc As Exception
                Debug.WriteLine("Measure error" & exc.Message)
            End Try
        End Sub

#End Region

#Region "Multicolumn"

        ''' <summary>
        ''' Hidden from the property grid; the getter always reports OwnerDrawVariable and the
        ''' setter discards its value.
        ''' </summary>
        <Browsable(False)> _
       Public Overrides Property DrawMode() As System.Windows.Forms.DrawMode
            Get
                Return DrawMode.OwnerDrawVariable
            End Get
            Set(ByVal Value As System.Windows.Forms.DrawMode)
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base property, so the getter reports False and sets are dropped without
        ''' reaching the base property.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property MultiColumn() As Boolean
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

#End Region

#Region "Sort"

        ''' <summary>
        ''' Setting True sorts immediately and repaints; setting False leaves the current order.
        ''' </summary>
        Public Shadows Property Sorted() As Boolean
            Get
                Return MyBase.Sorted
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Sorted = Value
                If Value Then Sort()
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Copies the rows to an array, sorts them with ODItem.CompareTo and writes them back by
        ''' index; an empty list gives a zero-length array and no writes.
        ''' </summary>
        Protected Overrides Sub Sort()
            Dim arr(_Items.Count - 1) As ODItem

            _Items.CopyTo(arr, 0)
            Array.Sort(arr)

            For n As Integer = 0 To arr.Length - 1
                _Items(n) = arr(n)
            Next
        End Sub

#End Region

#Region "Image click"

        Protected Overrides Sub WndProc(ByRef m As Message)
            ' Static, so the row pressed persists until the button-up message; -1 means the press
            ' missed every image.
            Static downIndex As Integer = -1
            If Not DesignMode Then
                Select Case m.Msg
                    Case &H201 '  WM_LBUTTONDOWN
                        ' On little-endian hardware bytes 0–1 are the low word (X) and bytes 2–3
                        ' the high word (Y), both signed 16-bit client coordinates.
                        Dim buf As Byte() = BitConverter.GetBytes(m.LParam.ToInt32)
                        Dim X As Short = BitConverter.ToInt16(buf, 0)
                        Dim Y As Short = BitConverter.ToInt16(buf, 2)
                        downIndex = ImageIndexFromPoint(X, Y)

                    Case &H202 '  WM_LBUTTONUP

                        ' A release left of or above the list gives a 64-bit LParam past Int32, so
                        ' all of it is read; X and Y stay in its low 32 bits.
                        Dim buf As Byte() = BitConverter.GetBytes(m.LParam.ToInt64)
                        Dim X As Short = BitConverter.ToInt16(buf, 0)
                        Dim Y As Short = BitConverter.ToInt16(buf, 2)
                        Dim upIndex As Integer = ImageIndexFromPoint(X, Y)
                        ' Example: press and release on row 3's image raise ImageClick(3, X, Y); a
                        ' release over row 4 raises nothing.
                        If downIndex = upIndex AndAlso upIndex <> -1 Then OnImageClick(New ODImageClickEventArgs(upIndex, X, Y))
                End Select
            End If
            ' Every message still reaches the base, so selection and focus behave normally; the
            ' image tracking is skipped in design mode.
            MyBase.WndProc(m)
        End Sub

        Private Function ImageIndexFromPoint(ByVal X As Integer, ByVal Y As Integer) As Integer
            ' IndexFromPoint gives -1 when the point is below the last row.
            Dim n As Integer = IndexFromPoint(X, Y)
            If n < 0 OrElse n > _Items.Count - 1 Then Return -1
            Dim img As Image = _Items(n).Image
            If Not IsNothing(img) Then
                ' The hit area runs from the control's left edge to the image's right edge, which
                ' OnDrawItem places _Border pixels in.
                If X < _Border + img.Width Then Return n
            End If
            Return -1
        End Function
        ''' <summary>
        ''' Overridable, so subclasses can react before or instead of raising the event.
        ''' </summary>
        Protected Overridable Sub OnImageClick(ByVal e As ODImageClickEventArgs)
            RaiseEvent ImageClick(Me, e)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Carries the row index and the client X and Y of the button release that completed an image
    ''' click.
    ''' </summary>
    Public Class ODImageClickEventArgs
        Inherits EventArgs
#Region "Fields"
        Private _Index As Integer
        Private _X As Integer
        Private _Y As Integer
#End Region
#Region ".ctors"
        Public Sub New(ByVal Index As Integer, ByVal X As Integer, ByVal Y As Integer)
            _Index = Index
            _X = X
            _Y = Y
        End Sub
#End Region
#Region "Properties"
        Public ReadOnly Property Index() As Integer
            Get
                Return _Index
            End Get
        End Property

        Public ReadOnly Property X() As Integer
            Get
                Return _X
            End Get
        End Property

        Public ReadOnly Property Y() As Integer
            Get
                Return _Y
            End Get
        End Property

#End Region

    End Class
End Namespace
