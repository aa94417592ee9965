Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Symmetric

    ''' <summary>
    ''' Reverses Encrypt. The decimal text is parsed back into bytes, and the key and IV are the
    ''' UTF-8 bytes of strKey and strIV. Any exception, such as a wrong key or a non-numeric token,
    ''' is written to the console instead of being thrown.
    ''' </summary>
    Public Function Decrypt(ByVal str As String, ByVal strKey As String, ByVal strIV As String) As String
        Try
            Dim strArray() As Byte = stringToByteArray(str)
            ' RijndaelManaged accepts keys of 16, 24 or 32 bytes and, by default, a 16-byte IV.
            ' The 16-character ASCII strings from KeyFromPassword give exactly 16 bytes each.
            Dim strKeys() As Byte = stringcharToByteArray(strKey)
            Dim strIVs() As Byte = stringcharToByteArray(strIV)

            Dim ms As New MemoryStream(strArray)
            Dim rm As New RijndaelManaged()
            Dim cs As New CryptoStream(ms, rm.CreateDecryptor(strKeys, strIVs), CryptoStreamMode.Read)
            Dim sr As New StreamReader(cs)
            Dim sTmp As String = sr.ReadToEnd
            sr.Close()

            Return sTmp
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Function

    Public Function Encrypt(ByVal str As String, ByVal strKey As String, ByVal strIV As String) As String
        Dim ms As New System.IO.MemoryStream
        Try
            Dim strKeys() As Byte = stringcharToByteArray(strKey)
            Dim strIVs() As Byte = stringcharToByteArray(strIV)

            Dim rm As New RijndaelManaged
            Dim cs As New CryptoStream(ms, rm.CreateEncryptor(strKeys, strIVs), CryptoStreamMode.Write)

            Dim sw As New System.IO.StreamWriter(cs)
            sw.Write(str)

            ' Closing the writer also closes the CryptoStream, which writes the final padded
            ' block. So ms.ToArray must come after this, or the last block would be missing.
            sw.Close()
            cs.Close()

            Dim sb As New StringBuilder
            Dim temp As Integer
            Dim mb() As Byte = ms.ToArray

            For temp = 0 To mb.Length - 1
                If temp <> mb.Length - 1 Then
                    sb.Append(mb(temp) & " ")
                Else
                    sb.Append(mb(temp))
                End If
            Next

            Return sb.ToString

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Function

    ' A key and an IV of 16 characters each for one user's messages, derived from the user's
    ' password and salted with a hash of the user ID, so that only who knows the password reads them.
    Public Function KeyFromPassword(ByVal password As String, ByVal userID As String) As String()
        ' The salt is the 32-byte SHA-256 hash of the user ID, so one user ID always gives the
        ' same salt, key and IV.
        Dim salt() As Byte = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(userID))
        Dim derive As New Rfc2898DeriveBytes(password, salt, 10000)
        ' The two GetBytes calls return consecutive, different blocks. Twelve bytes encode to
        ' exactly 16 Base64 characters with no padding.
        Return New String() {Convert.ToBase64String(derive.GetBytes(12)), Convert.ToBase64String(derive.GetBytes(12))}
    End Function
End Class

Module Module1
    Public Function stringcharToByteArray(ByVal str As String) As Byte()
        ' UTF-8, so that characters above code 255 fit too.
        Return Encoding.UTF8.GetBytes(str)
    End Function
    Public Function stringToByteArray(ByVal str As String) As Byte()
        ' "7 200 15" splits into three tokens. Each token must be an integer from 0 to 255, or
        ' Convert.ToByte throws. An empty string gives one empty token and so fails.
        Dim strArray() As String = str.Split(CChar(" "))
        Dim bytes(strArray.Length - 1) As Byte
        Dim temp As Integer

        For temp = 0 To strArray.Length - 1
            bytes(temp) = Convert.ToByte(strArray(temp))
        Next

        Return bytes
    End Function
End Module
