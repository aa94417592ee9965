Imports System.Security.Cryptography
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private RSA As New RSACryptoServiceProvider()

    ''' <summary>
    ''' Each character becomes one byte through Convert.ToByte(Char), so "Hi" gives {72, 105}. A
    ''' character above 255 throws OverflowException, and an empty string gives an empty array.
    ''' </summary>
    Public Function stringcharToByteArray(ByVal str As String) As Byte()
        Dim byteResult As Byte()
        Dim charactersList() As Char
        Dim counter As Integer
        charactersList = str.ToCharArray
        ReDim byteResult(charactersList.Length - 1)
        For counter = 0 To charactersList.Length - 1
            byteResult(counter) = Convert.ToByte(charactersList(counter))
        Next
        stringcharToByteArray = byteResult
    End Function

    ''' <summary>
    ''' Reads space-separated decimal numbers from 0 to 255, so "1 22 255" gives {1, 22, 255}. Each
    ''' space is a separator, so an empty string or two spaces in a row leave an empty token, and
    ''' Convert.ToByte throws FormatException on it.
    ''' </summary>
    Public Function stringToByteArray(ByVal str As String) As Byte()
        Dim byteResult As Byte()
        Dim intList() As String
        Dim counter As Integer
        intList = str.Split(" "c)
        ReDim byteResult(intList.Length - 1)
        For counter = 0 To intList.Length - 1
            byteResult(counter) = Convert.ToByte(intList(counter))
        Next
        stringToByteArray = byteResult
    End Function

    Private Sub cmdGetBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetBalance.Click
        Dim basicService As New BasicAuth.Service1     'use this if you are using web reference
        Dim credential As New System.Net.NetworkCredential
        credential.UserName = txtUserID.Text
        credential.Password = txtPasswd.Text
        ' The entered user ID and password are sent as a network credential under the fixed domain
        ' "staff".
        credential.Domain = "staff"

        basicService.Credentials = credential
        Try
            lblBalance.Text = "Your balance is :" & basicService.getBalance()

        Catch ex As System.Net.WebException
            ' A WebException is reported as an authentication failure, and any other exception
            ' gets the generic message.
            MsgBox("Authentication failed!")
        Catch ex As Exception
            MsgBox("Operation failed!")
        End Try
    End Sub

    Private Sub cmdLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogin.Click
        Dim encryptedPassword As String
        Dim ehService As New WebserviceEncryption.Service1   'use this for web reference
        Dim publicKey As String
        Dim asymmetric As New Encryption.Asymmetric
        ' The public key must be fetched before encrypting, because Encrypt takes it as its second
        ' argument.
        publicKey = ehService.getPublicKey()
        StatusBar1.Text = "Encrypting Password ..."
        encryptedPassword = asymmetric.Encrypt(txtPassword2.Text, publicKey)
        txtEncryptedPassword.Text = encryptedPassword
        StatusBar1.Text = "Logging in ..."
        ' Login receives the ciphertext shown in txtEncryptedPassword, not the typed password.
        If ehService.Login(txtUserID2.Text, encryptedPassword) = True Then
            StatusBar1.Text = "Login successful!"
        Else
            StatusBar1.Text = "Login failed."
        End If
    End Sub

    Private Sub cmdGetBalance2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetBalance2.Click
        Dim ehService As New WebserviceEncryption.Service1   'use this for web reference
        Dim userInfo As New WebserviceEncryption.UserInfo    'use this for web reference
        Dim asymmetric As New Encryption.Asymmetric
        Dim symmetric As New Encryption.Symmetric
        ' The two strings come from the password and user ID in the login tab, and Decrypt later
        ' uses them in the same order, key(0) then key(1).
        Dim key() As String = symmetric.KeyFromPassword(txtPassword2.Text, txtUserID2.Text)
        userInfo.UserID = txtUserID2.Text
        userInfo.Password = asymmetric.Encrypt(txtPassword2.Text, ehService.getPublicKey())
        ' UserInfoValue is set on the proxy before getBalance, so the call carries the user ID and
        ' the password encrypted with a newly fetched public key.
        ehService.UserInfoValue = userInfo
        lblBalance2.Text = symmetric.Decrypt(ehService.getBalance(), key(0), key(1))
    End Sub
End Class
