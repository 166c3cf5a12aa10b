''' <summary>Encrypts short texts (passwords) with DES and carries them as Base64 text.</summary>
Public Class Encryption64

    ''' <summary>
    ''' The same fixed IV serves Encrypt and Decrypt, so a text can only be decrypted with the key
    ''' it was encrypted with.
    ''' </summary>
    Private Shared ReadOnly IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

    Private Shared Function KeyBytes(ByVal key As String) As Byte()
        ' Pads the key with "0" characters and keeps the first eight, so key "abc" becomes
        ' "abc00000" and a longer key loses everything after its eighth character.
        Return Encoding.UTF8.GetBytes(Left(key & New String("0"c, 8), 8))
    End Function

    Public Shared Function Encrypt(ByVal text As String, ByVal key As String) As String
        Dim input() As Byte = Encoding.UTF8.GetBytes(text)
        Using des As New DESCryptoServiceProvider()
            Dim output() As Byte = des.CreateEncryptor(KeyBytes(key), IV).TransformFinalBlock(input, 0, input.Length)
            Return Convert.ToBase64String(output)
        End Using
    End Function

    Public Shared Function Decrypt(ByVal text As String, ByVal key As String) As String
        ' The text must be Base64 as Encrypt returns it; any other text makes FromBase64String
        ' throw.
        Dim input() As Byte = Convert.FromBase64String(text)
        Using des As New DESCryptoServiceProvider()
            Dim output() As Byte = des.CreateDecryptor(KeyBytes(key), IV).TransformFinalBlock(input, 0, input.Length)
            Return Encoding.UTF8.GetString(output)
        End Using
    End Function

End Class
