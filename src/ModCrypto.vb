Namespace BelbeFen
''' <summary>
''' Visual Basic form of ModCrypto.cs: TripleDES (ECB) with an MD5 of the key, Base64 text.
''' A Module, because the VB code calls Encrypt and Decrypt unqualified.
''' </summary>
Public Module ModCrypto

    ''' <summary>
    ''' Key of the one-argument Decrypt. The real key is not in the sources; this placeholder
    ''' decrypts none of the vendor constants, so such calls log the failure and return "".
    ''' </summary>
    Private Const DefaultKey As String = "DEFAULT_KEY_PLACEHOLDER"

    Private ReadOnly _des As New TripleDESCryptoServiceProvider()
    Private ReadOnly _md5 As New MD5CryptoServiceProvider()

    Public Function Md5Hash(value As String) As Byte()
        Return _md5.ComputeHash(Encoding.ASCII.GetBytes(value))
    End Function

    Public Function Encrypt(stringToEncrypt As String, key As String) As String
        _des.Key = Md5Hash(key)
        _des.Mode = CipherMode.ECB
        Dim buffer As Byte() = Encoding.ASCII.GetBytes(stringToEncrypt)
        Return Convert.ToBase64String(_des.CreateEncryptor().TransformFinalBlock(buffer, 0, buffer.Length))
    End Function

    Public Function Decrypt(encryptedString As String, key As String) As String
        Try
            _des.Key = Md5Hash(key)
            _des.Mode = CipherMode.ECB
            Dim buffer As Byte() = Convert.FromBase64String(encryptedString)
            Return Encoding.ASCII.GetString(_des.CreateDecryptor().TransformFinalBlock(buffer, 0, buffer.Length))
        Catch ex As Exception
            Log_Write(MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>Decrypt with the default key (the form ModPostVersion calls).</summary>
    Public Function Decrypt(encryptedString As String) As String
        Return Decrypt(encryptedString, DefaultKey)
    End Function

    Public Function ConvMD5(chaine_a_crypter As String) As String
        Using hasher As MD5 = MD5.Create()
            Dim input As Byte() = Encoding.ASCII.GetBytes(chaine_a_crypter)
            Dim hash As Byte() = hasher.ComputeHash(input)
            Dim builder As New StringBuilder()
            For i As Integer = 0 To hash.Length - 1
                builder.Append(hash(i).ToString("x2"))
            Next
            Return builder.ToString()
        End Using
    End Function

End Module
End Namespace
