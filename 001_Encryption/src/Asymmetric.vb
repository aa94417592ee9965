Imports System.Security.Cryptography
Imports System.Text
Public Class Asymmetric

    ''' <summary>
    ''' Expects the text form that Encrypt returns: decimal byte values separated by spaces. The XML
    ''' in para must hold the private key, because RSA decryption needs it. False selects PKCS#1
    ''' v1.5 padding, so it must match the padding used to encrypt.
    ''' </summary>
    Public Function Decrypt(ByVal str As String, ByVal para As String) As String
        Dim RSA As New RSACryptoServiceProvider
        Dim i As Integer

        RSA.FromXmlString(para)

        Dim cipher() As Byte = RSA.Decrypt(stringToByteArray(str), False)

        Dim plainText As String = Encoding.UTF8.GetString(cipher)
        For i = 0 To cipher.Length - 1

            Console.WriteLine(cipher(i))
        Next

        Console.WriteLine(plainText)
        Return plainText

    End Function

    ''' <summary>
    ''' Encrypts the UTF-8 bytes of str with the key from para. The ciphertext comes back as decimal
    ''' byte values joined by single spaces, so bytes 7, 200, 15 become "7 200 15".
    ''' </summary>
    Public Function Encrypt(ByVal str As String, ByVal para As String) As String
        Dim RSA As New RSACryptoServiceProvider
        Dim i As Integer

        RSA.FromXmlString(para)

        Dim cipher() As Byte = RSA.Encrypt(stringcharToByteArray(str), False)

        Dim sb As New StringBuilder
        For i = 0 To cipher.Length - 1
            Console.WriteLine(cipher(i))
            ' No space goes after the last byte, so splitting on spaces gives no empty token for
            ' Convert.ToByte to reject.
            If i <> cipher.Length - 1 Then
                sb.Append(cipher(i) & " ")
            Else
                sb.Append(cipher(i))
            End If
        Next

        Console.WriteLine(sb)
        Return sb.ToString

    End Function

End Class
