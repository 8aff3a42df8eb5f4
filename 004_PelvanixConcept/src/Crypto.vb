''' <summary>
''' Symmetric encryption of short strings (credit card fields) with AES. The key is derived from
''' the string passed to the constructor; each value gets its own IV, stored in front of the
''' cipher text, and the result is Base64 text.
''' </summary>
Public Class Crypto

#Region "Member Variable"
    Private _key As Byte()
#End Region

#Region "Constructors"
    Public Sub New(ByVal key As String)
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            _key = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(key))
        End Using
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns the Base64 cipher text of value; Nothing and "" are returned unchanged.
    ''' </summary>
    Public Function EncryptString(ByVal value As String) As String
        If value = String.Empty Then Return value
        Using cipherAlg As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
            cipherAlg.Key = _key
            cipherAlg.GenerateIV()
            Dim plain As Byte() = Text.Encoding.UTF8.GetBytes(value)
            Dim cipher As Byte() = cipherAlg.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
            Dim result(cipherAlg.IV.Length + cipher.Length - 1) As Byte
            cipherAlg.IV.CopyTo(result, 0)
            cipher.CopyTo(result, cipherAlg.IV.Length)
            Return Convert.ToBase64String(result)
        End Using
    End Function

    ''' <summary>
    ''' Reverses EncryptString; Nothing and "" are returned unchanged.
    ''' </summary>
    Public Function DecryptString(ByVal value As String) As String
        If value = String.Empty Then Return value
        Dim data As Byte() = Convert.FromBase64String(value)
        Using cipherAlg As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
            cipherAlg.Key = _key
            Dim iv(15) As Byte
            Array.Copy(data, iv, 16)
            cipherAlg.IV = iv
            Dim plain As Byte() = cipherAlg.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16)
            Return Text.Encoding.UTF8.GetString(plain)
        End Using
    End Function
#End Region

End Class
