Public Class clsStringKodierung
   Public Shared Function Decrypt(ByVal source As String, ByVal theKey As Integer) As String

      Dim arraydecrypt As New Random(theKey)
      Dim arraykey As Byte()
      Dim data As Byte()
      arraykey = Convert.FromBase64String(source)
      'Zufallszahlen erzeugen
      ReDim data((arraykey.Length - 1))
      arraydecrypt.NextBytes(data)

      For x As Integer = 0 To (arraykey.Length - 1)

         arraykey(x) = arraykey(x) Xor data(x)

      Next

      Return System.Text.Encoding.UTF8.GetString(arraykey)

   End Function

   Public Shared Function Encrypt(ByVal source As String, ByVal theKey As Integer) As String

      Dim arraycrypt As New Random(theKey)

      Dim data As Byte()


      ReDim data((System.Text.Encoding.UTF8.GetByteCount(source) - 1))

      Dim arraykey As Byte() = System.Text.Encoding.UTF8.GetBytes(source)


      arraycrypt.NextBytes(data)

      For x As Integer = 0 To (arraykey.Length - 1)

         arraykey(x) = arraykey(x) Xor data(x)


      Next
      Return Convert.ToBase64String(arraykey)

   End Function

End Class
