Public Class clsStringKodierung
   Public Shared Function Decrypt(ByVal source As String, ByVal theKey As Integer) As String

      ' Seeding Random with theKey reproduces the byte sequence Encrypt generated for the same
      ' key, so the XOR below restores the original bytes.
      Dim KeyGenerator As New Random(theKey)
      Dim TextBytes As Byte()
      Dim KeyBytes As Byte()
      TextBytes = Convert.FromBase64String(source)
      'Zufallszahlen erzeugen
      ReDim KeyBytes((TextBytes.Length - 1))
      KeyGenerator.NextBytes(KeyBytes)

      For x As Integer = 0 To (TextBytes.Length - 1)

         ' XOR with the same key byte undoes the XOR applied in Encrypt.
         TextBytes(x) = TextBytes(x) Xor KeyBytes(x)

      Next

      Return System.Text.Encoding.UTF8.GetString(TextBytes)

   End Function

   Public Shared Function Encrypt(ByVal source As String, ByVal theKey As Integer) As String

      Dim KeyGenerator As New Random(theKey)

      Dim KeyBytes As Byte()


      ' The key length equals the UTF-8 byte count, so each text byte gets exactly one key byte.
      ReDim KeyBytes((System.Text.Encoding.UTF8.GetByteCount(source) - 1))

      Dim TextBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(source)


      KeyGenerator.NextBytes(KeyBytes)

      For x As Integer = 0 To (TextBytes.Length - 1)

         TextBytes(x) = TextBytes(x) Xor KeyBytes(x)


      Next
      ' Base64 carries the XORed bytes as text, since they need not form valid UTF-8.
      Return Convert.ToBase64String(TextBytes)

   End Function

End Class
