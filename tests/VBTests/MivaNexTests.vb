' Through MivaNex's Form1, with the services of serve.sh running.
Public Class MivaNexTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets a fresh form, and
    ''' Dispose runs after the test.
    ''' </summary>
    Private ReadOnly form As New MivaNex.Form1

    Public Sub New()
        ' PerformClick only clicks a button that can be selected, which needs the form and its
        ' controls to be visible.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Field(name As String) As System.Windows.Forms.Control
        ' The search goes into nested containers and takes the first match. A name that isn't
        ' found throws instead of returning Nothing.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Function Press(name As String) As List(Of String)
        ' The result holds every message box opened during the click, each as "caption|text".
        Return MessageBoxes.Read(AddressOf CType(Field(name), Button).PerformClick)
    End Function

    <Fact>
    Public Sub BasicGetBalanceNeedsTheAccountsPassword()
        Field("txtUserID").Text = "jdoe"
        Field("txtPasswd").Text = "secret"
        Assert.Empty(Press("cmdGetBalance"))
        Assert.Equal("Your balance is :2500.75", Field("lblBalance").Text)
        Field("txtPasswd").Text = "guess"
        ' Assert.Single also checks that the wrong password opened exactly one box.
        Assert.EndsWith("|Authentication failed!", Assert.Single(Press("cmdGetBalance")))
    End Sub

    <Fact>
    Public Sub EncryptedLoginThenBalance()
        Field("txtUserID2").Text = "demouser"
        Field("txtPassword2").Text = "guess"
        ' The boxes are ignored here, and the login result is read from the status bar.
        Press("cmdLogin")
        Assert.Equal("Login failed.", Field("StatusBar1").Text)
        Field("txtPassword2").Text = "secret"
        Press("cmdLogin")
        Assert.Equal("Login successful!", Field("StatusBar1").Text)
        ' This works only after the successful login just above on the same form.
        Press("cmdGetBalance2")
        Assert.Equal("Your balance is currently $1000000", Field("lblBalance2").Text)
    End Sub
End Class
