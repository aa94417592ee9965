' Serves as the item store that ODList hands to its ListBox base, so every entry is expected to be
' an ODItem. Each Add overload wraps its argument in a new ODItem through AddItem and then
' repaints the owning list. RemoveAt disposes the item it takes out, so the caller must not use it
' afterwards.
Imports System.Drawing.Design
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Windows.Forms.Design


Namespace Control.DALDADEX.ODListControl
    Public Class ODItems
        Inherits ListBox.ObjectCollection

        ''' <summary>
        ''' Owning list, invalidated after every add so the new row is painted.
        ''' </summary>
        Private _ListBox As ODList

        Public Sub New(ByVal ODList As ODList)
            MyBase.New(ODList)
            _ListBox = ODList
        End Sub

        ''' <summary>
        ''' The cast throws if an entry is not an ODItem; Addrange passes its objects to the base
        ''' collection unwrapped, so they must already be ODItem instances.
        ''' </summary>
        Default Public Shadows Property Item(ByVal Index As Integer) As ODItem
            Get
                Return CType(MyBase.Item(Index), ODItem)
            End Get
            Set(ByVal Value As ODItem)
                MyBase.Item(Index) = Value
            End Set
        End Property

        Public Sub Addrange(ByVal items() As Object)
            MyBase.AddRange(items)
        End Sub

        ''' <summary>
        ''' Returns the index the base collection assigned to the new item.
        ''' </summary>
        Private Function AddItem(ByVal userObj As Object, ByVal Text As String, ByVal image As Image, ByVal itemHeight As Integer, ByVal Font As Font) As Integer
            Dim result As Integer = MyBase.Add(New ODItem(userObj, Text, image, itemHeight, Font))
            _ListBox.Invalidate()
            Return result
        End Function

        ''' <summary>
        ''' The string serves as both the user object and the display text.
        ''' </summary>
        Public Shadows Function Add(ByVal Text As String) As Integer
            Return AddItem(Text, Text, Nothing, 0, Nothing)
        End Function
        ''' <summary>
        ''' Display text is Nothing, so the row shows O.ToString; string arguments bind to the
        ''' overload above at compile time.
        ''' </summary>
        Public Shadows Function Add(ByVal O As Object) As Integer
            Return AddItem(O, Nothing, Nothing, 0, Nothing)
        End Function
        ''' <summary>
        ''' Empty text makes ToString fall back to item.ToString.
        ''' </summary>
        Public Shadows Function Add(ByVal item As Object, ByVal image As Image, ByVal itemHeight As Integer, ByVal Font As Font) As Integer
            Return AddItem(item, "", image, itemHeight, Font)
        End Function

        Public Shadows Function RemoveAt(ByVal Index As Integer) As Integer

            ' An out-of-range index removes nothing and raises no error.
            If (Index < 0) OrElse (Index >= MyBase.Count) Then
                Return 0
            End If

            ' The item is read before removal, because afterwards the index points at the next
            ' entry.
            Dim item As ODItem = CType(MyBase.Item(Index), ODItem)
            MyBase.RemoveAt(Index)
            item.Dispose()

        End Function

    End Class
End Namespace
