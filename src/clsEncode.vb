Imports System
Imports System.IO
Imports System.Security
Imports System.Text
Imports System.Security.Cryptography

Public Class clsEncode
    Public Function DESDecode(ByVal encodedString As String) As String
        Dim leng As Integer = CInt(encodedString.Length / 2)
        Dim encodeBytes(leng - 1) As Byte
        Dim i As Integer

        For i = 0 To leng - 1
            encodeBytes(i) = System.Convert.ToByte(encodedString.Substring(i * 2, 2), 16)
        Next

        Dim Key As String = "<DESKEY>"
        Dim IV As String = "<DES_IV>"

        Dim des As New DESCryptoServiceProvider
        des.IV = System.Text.Encoding.Default.GetBytes(IV)
        des.Key = System.Text.Encoding.Default.GetBytes(Key)

        Try
            ' Create variables.
            Dim bt() As Byte = encodeBytes
            Dim mem As New MemoryStream(encodedString.Length)
            Dim cs As New CryptoStream(mem, des.CreateDecryptor(), CryptoStreamMode.Write) ' Establish a cryptostream
            cs.Write(bt, 0, bt.Length)
            cs.FlushFinalBlock()
            ' Now copy the contents of the MemoryStream to a byte array.
            Dim cipher(CInt(mem.Length - 1)) As Byte
            mem.Position = 0
            mem.Read(cipher, 0, CInt(mem.Length))
            ' Close the cryptostream. You MUST call flushfinal or close before you copy
            ' the underlying stream.
            cs.Close()
            cs.Dispose()
            Return System.Text.UTF8Encoding.UTF8.GetString(cipher)
        Catch ex As Exception
            Throw ex
        Finally
            des = Nothing
        End Try

    End Function

End Class
