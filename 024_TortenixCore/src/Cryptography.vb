Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Cryptography
  Implements IDisposable

  Private ReadOnly TripleDes As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider

  Sub New(key As String)
    TripleDes.Key = Me.TruncateHash(key, TripleDes.KeySize \ 8)
    TripleDes.IV = Me.TruncateHash("", TripleDes.BlockSize \ 8)
  End Sub

  Sub New()
    Dim DefaultKey As String = "<ENCRYPTION_KEY_PLACEHOLDER>"
    TripleDes.Key = Me.TruncateHash(DefaultKey, TripleDes.KeySize \ 8)
    TripleDes.IV = Me.TruncateHash("", TripleDes.BlockSize \ 8)
  End Sub

  Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
    Dim hash() As Byte
    Using sha1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider
      ' Hash the key. 
      Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
      hash = sha1.ComputeHash(keyBytes)
    End Using
    ' Truncate or pad the hash. 
    ReDim Preserve hash(length - 1)
    Return hash
  End Function

  Public Function EncryptData(ByVal plaintext As String) As String
    ' Convert the plaintext string to a byte array. 
    Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
    ' Create the stream.
    Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
    ' Create the encoder to write to the stream.
    Using encryptor As ICryptoTransform = TripleDes.CreateEncryptor(), encStream As CryptoStream = New CryptoStream(ms, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
      ' Use the crypto stream to write the byte array to the stream.
      encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
      encStream.FlushFinalBlock()
      ' Convert the encrypted stream to a printable string. 
      Return Convert.ToBase64String(ms.ToArray)
    End Using
  End Function

  Public Function DecryptData(ByVal encryptedtext As String) As String
    ' Convert the encrypted text string to a byte array. 
    If encryptedtext = "" Then
      Return ""
    End If
    Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
    ' Create the stream.
    Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
    ' Create the decoder to write to the stream.
    Using decryptor As ICryptoTransform = (TripleDes).CreateDecryptor(), decStream As CryptoStream = New CryptoStream(ms, decryptor, CryptoStreamMode.Write)
      ' Use the crypto stream to write the byte array to the stream.
      decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
      decStream.FlushFinalBlock()
      ' Convert the plaintext stream to a string. 
      Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Using
  End Function

#Region "IDisposable Support"
  Private disposedValue As Boolean ' To detect redundant calls

  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        TripleDes.Dispose()
      End If
    End If
    Me.disposedValue = True

  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class
