' Encrypts and decrypts strings with one shared Rijndael instance. Each public call first loads
' the key and IV from two GUID strings, then runs the private worker, which converts between UTF-8
' text and Base64 ciphertext. Because the instance is shared, every call overwrites the key and IV
' of the previous one.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Namespace Security.Cryptography
    Public Class Crypt
        Private Shared _Rijndael As New RijndaelManaged
        Private Shared _InitRijndael As Boolean = False


        Public Shared Function Encrypt(decryptedData As String, initialVector As String, key As String) As String
            InitRijndael(initialVector, key)

            Return Encrypt(decryptedData)
        End Function

        Public Shared Function Decrypt(encryptedData As String, initialVector As String, key As String) As String
            InitRijndael(initialVector, key)
            Return Decrypt(encryptedData)
        End Function

        Private Shared Sub InitRijndael(initialVector As String, key As String)

            Try
                ' Guid.ToByteArray yields 16 bytes, which gives a 128-bit key and an IV that
                ' matches the default 128-bit block size.
                _Rijndael.IV = New Guid(initialVector).ToByteArray()
                _Rijndael.Key = New Guid(key).ToByteArray()
            Catch


            Finally
                _InitRijndael = True
            End Try
        End Sub


        Private Shared Function Encrypt(decryptedData As String) As String
            ' An empty string returns empty without encrypting; a Nothing argument throws
            ' NullReferenceException on Length.
            If decryptedData.Length = 0 Then
                Return String.Empty
            End If
            Dim encryptor As ICryptoTransform = _Rijndael.CreateEncryptor(_Rijndael.Key, _Rijndael.IV)
            Dim msEncrypt As New MemoryStream()
            Dim csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
            ' For "hello", 5 UTF-8 bytes are padded to one 16-byte block, and Base64 turns that
            ' block into 24 characters.
            Dim b As Byte() = New UTF8Encoding().GetBytes(decryptedData)
            csEncrypt.Write(b, 0, b.Length)
            csEncrypt.FlushFinalBlock()
            Return Convert.ToBase64String(msEncrypt.ToArray())
        End Function

        Private Shared Function Decrypt(encryptedData As String) As String
            If encryptedData.Length = 0 Then
                Return String.Empty
            End If
            Dim decryptor As ICryptoTransform = _Rijndael.CreateDecryptor(_Rijndael.Key, _Rijndael.IV)
            Dim encrypted As Byte() = Convert.FromBase64String(encryptedData)
            Dim msDecrypt As New MemoryStream(encrypted)
            Dim csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
            ' The buffer is sized to the ciphertext, so "hello" fills 5 of 16 bytes; the 11 zero
            ' bytes left over decode to null characters, which the Replace call strips.
            Dim b As Byte() = New Byte(encrypted.Length - 1) {}
            csDecrypt.Read(b, 0, b.Length)
            Return New UTF8Encoding().GetString(b).Replace(ControlChars.NullChar, String.Empty)
        End Function


    End Class
End Namespace
