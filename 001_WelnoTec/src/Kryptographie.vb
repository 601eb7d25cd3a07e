Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

''' <summary>
''' Basis-Kryptographie-Funktionen für alle Algorithmen unabhängig von der Entschläsellung
''' </summary>
Module Kryptographie
    ''' <summary>
    ''' entschlüsselt einen Base64-codierten, mit Rijndael verschlüsselten String.
    ''' </summary>
    ''' <param name="Input">der Input</param>
    ''' <returns>entschlüsselten String</returns>
    Public Function EncodeMd5(ByVal Input As String) As String
        'http://msdn.microsoft.com/de-de/library/wkx228xk%28v=vs.100%29.aspx
        'initialisiere Encoder und Decoder.
        Dim Decoder As New RijndaelManaged

        Dim n As Integer = 16 'vereinbar mit der Vorgabe im Rijndael-Salt

        'erstelle einen MD5-Key aus dem Default-Text.
        Dim md5 As New MD5CryptoServiceProvider
        Dim md5key() As Byte = md5.ComputeHash(ASCIIEncoding.UTF8.GetBytes("KEY_PLACEHOLDER"))
        md5.Clear()
        'decode den Input-Text mit dem gegebenen MD5-Key
        'Input ist Base64-encoded (wobei wir gerade base64-decoden) und der vorne angehängte initiale Initialvektor ist unverschlüsselt.
        Dim decodeInput As Byte()
        decodeInput = Convert.FromBase64String(Input)
        Dim mstream As MemoryStream = New MemoryStream(decodeInput)
        Dim InitialVector(0 To 15) As Byte
        mstream.Read(InitialVector, 0, n) 'lese 16 Bytes aus dem Datenstrom aus
        Decoder.IV = InitialVector
        Decoder.Key = md5key
        Dim cryptoStream As New CryptoStream(mstream, Decoder.CreateDecryptor, CryptoStreamMode.Read)
        Dim result(0 To CType(mstream.Length - n, Integer)) As Byte
        Dim read As Integer = cryptoStream.Read(result, 0, result.Length)
        cryptoStream.Close()
        Decoder.Clear()

        Dim output As String

        output = System.Text.Encoding.UTF8.GetString(result, 0, read)
        Return output
    End Function

End Module
