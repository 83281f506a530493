Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts the strings kept in Settings.ini (TripleDES, key and IV hashed from a key built into
''' the program, Base64 text, so the value holds no "|").
''' </summary>
Friend NotInheritable Class Simple3DES
    Private ReadOnly TripleDes As New TripleDESCryptoServiceProvider

    Sub New()
        TripleDes.Key = TruncateHash(Convert.ToBase64String(ConstantsBLE.OEM_KEY_Vector), TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Private Function TruncateHash(key As String, length As Integer) As Byte()
        Dim hash() As Byte = New SHA1CryptoServiceProvider().ComputeHash(Encoding.Unicode.GetBytes(key))
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Public Function EncryptData(plaintext As String) As String
        Dim plaintextBytes() As Byte = Encoding.Unicode.GetBytes(plaintext)
        Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(plaintextBytes, 0, plaintextBytes.Length))
    End Function

    Public Function DecryptData(encryptedtext As String) As String
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
        Return Encoding.Unicode.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(encryptedBytes, 0, encryptedBytes.Length))
    End Function
End Class
