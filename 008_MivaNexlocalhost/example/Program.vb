' Example of the PelvoTra proxy MivaNex.localhost.Service1 (008): logs in with the user ID and
' password given on the command line, then reads the balance through the UserInfo header.
Module Program
    Sub Main(args As String())
        Dim service As New MivaNex.localhost.Service1
        Dim key() As String = New Encryption.Symmetric().KeyFromPassword(args(1), args(0))
        Dim password As String = New Encryption.Asymmetric().Encrypt(args(1), service.getPublicKey())
        Dim loggedIn As Boolean = service.Login(args(0), password)
        service.UserInfoValue = New MivaNex.localhost.UserInfo With {.UserID = args(0), .Password = password}
        Dim balance As String = New Encryption.Symmetric().Decrypt(service.getBalance(), key(0), key(1))
        Console.WriteLine("Login: " & loggedIn)
        Console.WriteLine("Balance: " & balance)
    End Sub
End Module
