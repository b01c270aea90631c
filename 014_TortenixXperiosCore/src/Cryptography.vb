' Encrypts UTF-8 text with AES and returns Base64, and reverses that, using one Aes object built
' from the key string in the constructor. Both directions share that object's key and IV, so text
' decrypts only with the same key string. Dispose releases the Aes object.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Cryptography : Implements IDisposable

  Private ReadOnly Aes As Aes
  Sub New(Key As String)
    Aes = Aes.Create()
    ' The key text's UTF-8 byte count must be 16, 24 or 32, or the Key setter throws.
    Aes.Key = Encoding.UTF8.GetBytes(Key)
    Aes.IV = New Byte(15) {}
  End Sub

  Function EncryptData(plaintext As String) As String
    Dim encrypted As Byte() = Encoding.UTF8.GetBytes(plaintext)
    Dim textStreamed As MemoryStream = New MemoryStream()
    Using encryptor As ICryptoTransform = Aes.CreateEncryptor(), encryptStream As CryptoStream = New CryptoStream(textStreamed, encryptor, CryptoStreamMode.Write)
      encryptStream.Write(encrypted, 0, encrypted.Length)
      ' FlushFinalBlock writes the padded last block before the stream is read, and ToArray still
      ' works after the CryptoStream closes the MemoryStream.
      encryptStream.FlushFinalBlock()
    End Using
    Return Convert.ToBase64String(textStreamed.ToArray())
  End Function

  Public Function DecryptData(encryptedtext As String) As String

    Try
      Dim encrypted As Byte() = Convert.FromBase64String(encryptedtext)
      Dim textStreamed As MemoryStream = New MemoryStream
      Using decryptor As ICryptoTransform = Aes.CreateDecryptor(), decryptStream As CryptoStream = New CryptoStream(textStreamed, decryptor, CryptoStreamMode.Write)

        decryptStream.Write(encrypted, 0, encrypted.Length)
        decryptStream.FlushFinalBlock()
      End Using

      Return Encoding.UTF8.GetString(textStreamed.ToArray)
    Catch ex As Exception
      ' Any failure, such as bad Base64 or bad padding, returns this literal text instead of
      ' throwing.
      Return "Unable to Decrypt" '(continue if cannot be decrypted)
    End Try

  End Function

#Region "IDisposable Support"
  Private disposedValue As Boolean ' To detect redundant calls

  ' IDisposable
  Protected Overridable Overloads Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        Aes.Dispose()
      End If
    End If
    Me.disposedValue = True
  End Sub

  ' This code added by Visual Basic to correctly implement the disposable pattern.
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region

End Class
