' Holds one list entry: display text, an optional image and font, a row height and an arbitrary
' user object. Two constructors clone the image and font they are given, and Dispose releases
' whatever image and font the item holds. ToString shows the text, or the user object's text when
' the text is empty, and CompareTo orders items by that string, which ODList.Sort relies on
' through Array.Sort. ODItemConverter lets the forms designer rebuild an item as a call to the
' four-argument constructor.
Imports System.ComponentModel


Namespace Control.DALDADEX.ODListControl
    ''' <summary>
    ''' The converter is what lets designer serialization turn an item into an InstanceDescriptor
    ''' (see ConvertTo below).
    ''' </summary>
    <TypeConverter(GetType(ODItemConverter))> _
    Public Class ODItem
        Implements IDisposable, IComparable

        ''' <summary>
        ''' Released in Dispose(True), whether it was cloned in a constructor or assigned through
        ''' the Image property.
        ''' </summary>
        Private _Image As Image
        Private _Font As Font
        ''' <summary>
        ''' Zero means no height was given; OnMeasureItem then uses 13 before adding the border.
        ''' </summary>
        Private _ItemHeight As Integer
        Private _UserObject As Object
        Private _Text As String

        ''' <summary>
        ''' Image, font and user object stay Nothing and height stays 0, so ODList falls back to its
        ''' own font and the default height.
        ''' </summary>
        Public Sub New()
            _Text = "New item"
        End Sub
        Public Sub New(ByVal text As String)
            _Text = text
        End Sub

        ''' <summary>
        ''' The constructor ODItemConverter targets; it takes no user object, so items rebuilt by
        ''' the designer have none.
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal itemImage As Image, ByVal itemHeight As Integer, ByVal Font As Font)
            If Not IsNothing(itemImage) Then
                _Image = itemImage.Clone
            End If
            If Not IsNothing(Font) Then
                _Font = Font.Clone
            End If
            _ItemHeight = itemHeight
            _Text = text
        End Sub
        ''' <summary>
        ''' Used by ODItems.AddItem for every Add overload.
        ''' </summary>
        Public Sub New(ByVal userObj As Object, ByVal text As String, ByVal itemImage As Image, ByVal itemHeight As Integer, ByVal Font As Font)

            If Not IsNothing(itemImage) Then
                _Image = itemImage.Clone
            End If
            If Not IsNothing(Font) Then
                _Font = Font.Clone
            End If

            _ItemHeight = itemHeight
            _UserObject = userObj
            _Text = text

        End Sub

        Public Property ItemHeight() As Integer
            Get
                Return _ItemHeight
            End Get
            Set(ByVal Value As Integer)
                _ItemHeight = Value
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return _Image
            End Get
            Set(ByVal Value As Image)
                _Image = Value
            End Set
        End Property

        ''' <summary>
        ''' Follows the ShouldSerialize naming pattern, so the designer writes Image only when one
        ''' is set.
        ''' </summary>
        Public Function ShouldSerializeImage() As Boolean
            Return Not (IsNothing(_Image))
        End Function

        Public Property DisplayText() As String
            Get
                Return _Text
            End Get
            Set(ByVal Value As String)
                _Text = Value
            End Set
        End Property

        Public Property UserObject() As Object
            Get
                Return _UserObject
            End Get
            Set(ByVal Value As Object)
                _UserObject = Value
            End Set
        End Property

        Public Property Font() As Font
            Get
                Debug.WriteLine("Get font")
                Return _Font
            End Get
            Set(ByVal Value As Font)
                _Font = Value
            End Set
        End Property

        ''' <summary>
        ''' Called by ODItems.RemoveAt after an item leaves the list, and by ODList.Dispose for each
        ''' item still in it.
        ''' </summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Only the image and font are released, and only when disposing is True.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not IsNothing(_Image) Then
                    _Image.Dispose()
                End If
                If Not IsNothing(_Font) Then
                    _Font.Dispose()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Len treats Nothing as 0, so Add(someObject), which stores Nothing as text, displays
        ''' someObject.ToString.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Len(_Text) > 0 Then
                Return _Text
            ElseIf Not IsNothing(UserObject) Then
                Return UserObject.ToString
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Nothing sorts before this item (returns 1); otherwise the culture-aware, case-sensitive
        ''' String.Compare of both ToString results decides, e.g. "apple" before "Banana".
        ''' </summary>
        Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If IsNothing(obj) OrElse IsNothing(obj.ToString) Then Return 1
            Return String.Compare(ToString, obj.ToString)
        End Function

    End Class


    Public Class ODItemConverter
        Inherits TypeConverter
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Saying yes for InstanceDescriptor is what leads the designer to call ConvertTo.
        ''' </summary>
        Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function ' CanConvertTo

        Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As _
            System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' The argument array follows the constructor's parameter order (text, image, height,
            ' font); UserObject has no place in it.
            If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
                Dim ci As System.Reflection.ConstructorInfo
                ci = GetType(ODItem).GetConstructor(New Type() _
                    {GetType(String), GetType(System.Drawing.Image), GetType(Integer), GetType(Font)})
                ' The cast throws InvalidCastException if value is not an ODItem.
                Dim odItem As ODItem = CType(value, ODItem)
                Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ci, New Object() _
                 {odItem.DisplayText, odItem.Image, odItem.ItemHeight, odItem.Font})
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function ' ConvertTo
    End Class ' ODItemConverter

End Namespace
