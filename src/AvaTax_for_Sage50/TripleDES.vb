Imports System.Security.Cryptography
Imports System.Text

Namespace AvaTax_for_Sage50
''' <summary>
''' Encrypts the key and password kept in the settings file (Triple DES, CBC, PKCS7 padding), and
''' turns the bytes into hex text and back. An empty text encrypts to no bytes, and no bytes
''' decrypt to an empty text.
''' </summary>
Public Class TripleDES

    ' The program's own key (24 bytes) and IV (8 bytes).
    Private ReadOnly mKey As Byte() = Encoding.ASCII.GetBytes("AvaTaxSage50SettingsKey!")
    Private ReadOnly mIV As Byte() = Encoding.ASCII.GetBytes("S50AvaIV")

    Private Function Transform(ByVal Data As Byte(), ByVal Encrypt As Boolean) As Byte()
        If Data Is Nothing OrElse Data.Length = 0 Then Return New Byte() {}
        Using Provider As New TripleDESCryptoServiceProvider
            Dim Transformer As ICryptoTransform = If(Encrypt, Provider.CreateEncryptor(mKey, mIV), Provider.CreateDecryptor(mKey, mIV))
            Return Transformer.TransformFinalBlock(Data, 0, Data.Length)
        End Using
    End Function

    Public Function Encrypt(ByVal PlainText As String) As Byte()
        Return Transform(Encoding.UTF8.GetBytes(If(PlainText, "")), True)
    End Function

    Public Function Decrypt(ByVal Data As Byte()) As String
        Return Encoding.UTF8.GetString(Transform(Data, False))
    End Function

    Public Function BytesToHex(ByVal Data As Byte()) As String
        Dim Hex As New StringBuilder
        For Each b As Byte In Data
            Hex.Append(b.ToString("X2"))
        Next
        Return Hex.ToString
    End Function

    Public Function HexToBytes(ByVal Hex As String) As Byte()
        If Hex Is Nothing Then Return New Byte() {}
        Dim Data(Hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To Data.Length - 1
            Data(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Return Data
    End Function

End Class
End Namespace
