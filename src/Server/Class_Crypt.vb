'==========================================================================================================================
' 类名：Class_Crypt
' 分类：服务端
' 用途：加密数据
'==========================================================================================================================
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

''' <summary>
''' Encrypts text by turning it into UTF-8 bytes, running them through DES and encoding the result
''' as Base64, and decryption reverses those steps, using one fixed key as both key and IV. Empty
''' input and any exception yield an empty string.
''' </summary>
Public Class Class_Crypt

    Private DES As New DESCryptoServiceProvider
    Private DESKey() As Byte = ASCIIEncoding.ASCII.GetBytes("ABCDEFGH")

    Sub New()
        DES.Key = DESKey
        DES.IV = DESKey
    End Sub

    Public Function EncryptData(ByVal Data As String) As String

        If Data.Length = 0 Then Return String.Empty

        Try
            Dim ms As New MemoryStream
            Dim cs As New CryptoStream(ms, DES.CreateEncryptor, CryptoStreamMode.Write)

            Dim bytes() As Byte = System.Text.ASCIIEncoding.UTF8.GetBytes(Data)
            cs.Write(bytes, 0, bytes.Length)
            ' Writes the final padded block; without this call the last partial block would never
            ' reach the memory stream.
            cs.FlushFinalBlock()
            cs.Dispose()

            Return Convert.ToBase64String(ms.ToArray)
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    Public Function DecryptData(ByVal Data As String) As String

        If Data.Length = 0 Then Return String.Empty

        Try
            Dim ms As New MemoryStream
            Dim cs As New CryptoStream(ms, DES.CreateDecryptor, CryptoStreamMode.Write)

            Dim bytes() As Byte = Convert.FromBase64String(Data)
            cs.Write(bytes, 0, bytes.Length)
            cs.FlushFinalBlock()
            cs.Dispose()

            ' GetBuffer returns the whole internal buffer, whose unused tail past the decrypted
            ' length is zero bytes, so the resulting Chr(0) characters are removed.
            Return Replace(System.Text.Encoding.UTF8.GetString(ms.GetBuffer), Chr(0), String.Empty)
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

End Class
