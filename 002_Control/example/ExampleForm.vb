' Example of the two ODList controls of 002_Control: the VB list, sorted, on the left and the C#
' list on the right, with images drawn in code. A click on an image of the VB list shows in the
' title.
Public Class ExampleForm
    Inherits Form

    Private WithEvents vbList As New ODList
    Private ReadOnly csList As New Global.Control.ODList

    Public Sub New()
        Text = "ODList example"
        ClientSize = New Size(420, 220)
        vbList.SetBounds(10, 10, 195, 200)
        csList.SetBounds(215, 10, 195, 200)
        vbList.Items.Add("Pear", Swatch(Color.Green), 24, New Font(FontFamily.GenericSerif, 12, FontStyle.Italic))
        vbList.Items.Add("apple", Swatch(Color.Red), 32, Nothing)
        vbList.Items.Add("Banana")
        vbList.Sorted = True
        csList.Items.Add("Circle", Swatch(Color.Blue))
        csList.Items.Add("Tall row", Swatch(Color.Orange), 32)
        csList.Items.Add("Text only")
        Controls.Add(vbList)
        Controls.Add(csList)
    End Sub

    Private Shared Function Swatch(color As Color) As Image
        Dim image As New Bitmap(20, 20)
        Using g As Graphics = Graphics.FromImage(image), brush As New SolidBrush(color)
            g.FillEllipse(brush, 0, 0, 19, 19)
        End Using
        Return image
    End Function

    Private Sub vbList_ImageClick(source As Object, e As ODImageClickEventArgs) Handles vbList.ImageClick
        Text = "Image clicked: " & vbList.Items(e.Index).ToString()
    End Sub
End Class
