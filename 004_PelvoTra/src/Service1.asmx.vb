Imports System.Web.Services
Imports System.Web.Services.Protocols

Imports Encryption

Imports System.Security
Imports System.Security.Cryptography

Public Class UserInfo
    Inherits SoapHeader

    Public UserID As String
    Public Password As String
End Class

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
Public Class Service1
    Inherits System.Web.Services.WebService

#Region " Web Services Designer Generated Code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Web Services Designer.
        InitializeComponent()

        'Add your own initialization code after the InitializeComponent() call

    End Sub

    'Required by the Web Services Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Services Designer
    'It can be modified using the Web Services Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        'CODEGEN: This procedure is required by the Web Services Designer
        'Do not modify it using the code editor.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Public Function stringcharToByteArray(ByVal str As String) As Byte()
        Dim i As Integer
        Dim _char As Char() = str.ToCharArray()
        Dim _value As Byte()

        ReDim _value(_char.Length - 1)
        For i = 0 To _char.Length - 1
            _value(i) = Convert.ToByte(_char(i))
        Next

        stringcharToByteArray = _value

    End Function

    Public Function stringToByteArray(ByVal str As String) As Byte()
        Dim i As Integer
        Dim _string As String() = str.Split(" "c)
        Dim _value As Byte()

        ReDim _value(_string.Length - 1)
        For i = 0 To _string.Length - 1
            _value(i) = Convert.ToByte(_string(i))
        Next

        stringToByteArray = _value

    End Function

    <WebMethod()> _
    Public Function getPublicKey() As String
        Dim rsa As RSACryptoServiceProvider
        ' One request at a time makes the key pair, so no client gets a key that another replaces.
        Application.Lock()
        If Not Application("KeyAccessed") Then
            ' must create Key
            rsa = New RSACryptoServiceProvider
            'Create private key and public key
            Dim pubkey As String
            Dim prikey As String
            pubkey = rsa.ToXmlString(False)
            prikey = rsa.ToXmlString(True)

            Application("publicKey") = pubkey
            Application("privateKey") = prikey
            Application("KeyAccessed") = True
        End If
        Application.UnLock()
        getPublicKey = Application("publicKey")
    End Function

    <WebMethod()> _
    Public Function Login(ByVal UserID As String, ByVal password As String) As Boolean

        Dim l_asymmetric As Encryption.Asymmetric
        l_asymmetric = New Asymmetric
        Dim PrivateKey As String = Application("privateKey")
        Dim decryptedPassword As String = l_asymmetric.Decrypt(password, PrivateKey)

        If UserID = WebConfigurationManager.AppSettings("UserID") And decryptedPassword = WebConfigurationManager.AppSettings("Password") Then
            Login = True
        Else
            Login = False
        End If

    End Function

    <WebMethod()> _
    <SoapHeader("userLogin")> _
    Public Function getBalance() As String

        Dim l_asymmetric As Encryption.Asymmetric
        l_asymmetric = New Asymmetric
        Dim l_password As String = l_asymmetric.Decrypt(userLogin.Password, Application("privateKey"))

        Dim l_symmetric As Encryption.Symmetric
        l_symmetric = New Symmetric
        ' The answer is encrypted with a key from the password that the client sent.
        Dim l_EncryptionKey() As String = l_symmetric.KeyFromPassword(l_password, userLogin.UserID)

        If userLogin.UserID = WebConfigurationManager.AppSettings("UserID") And l_password = WebConfigurationManager.AppSettings("Password") Then
            getBalance = l_symmetric.Encrypt("Your balance is currently $1000000", l_EncryptionKey(0), l_EncryptionKey(1))
        Else
            getBalance = l_symmetric.Encrypt("Wrong password, dude!", l_EncryptionKey(0), l_EncryptionKey(1))
        End If

    End Function

    Public userLogin As UserInfo

End Class
