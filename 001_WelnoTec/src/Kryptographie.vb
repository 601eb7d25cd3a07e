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
    Public Function Entschluesseln(ByVal Input As String) As String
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

    ''' <summary>
    ''' gesalzener PBKDF2-Hash (SHA-256) eines Benutzerpassworts, wie ihn die Tabelle USER speichert.
    ''' </summary>
    ''' <returns>Salz und Hash, Base64-codiert, durch ":" getrennt</returns>
    Public Function PasswortHash(ByVal Passwort As String) As String
        Dim Salz(15) As Byte
        Using Zufall As New RNGCryptoServiceProvider
            Zufall.GetBytes(Salz)
        End Using
        Return Convert.ToBase64String(Salz) & ":" & Ableitung(Passwort, Salz)
    End Function

    ''' <summary>
    ''' prüft ein Passwort gegen den gespeicherten Wert aus PasswortHash. Ein Passwort, das noch im
    ''' Klartext gespeichert ist, wird verglichen wie bisher, bis der Benutzer neu gespeichert wird.
    ''' </summary>
    Public Function PasswortPruefen(ByVal Passwort As String, ByVal Gespeichert As String) As Boolean
        If Not RegularExpressions.Regex.IsMatch(Gespeichert, "^[A-Za-z0-9+/]{22}==:[A-Za-z0-9+/]{43}=$") Then Return Gespeichert = Passwort
        Dim Teile() As String = Gespeichert.Split(":"c)
        Return Ableitung(Passwort, Convert.FromBase64String(Teile(0))) = Teile(1)
    End Function

    ''' <summary>
    ''' der Hash-Teil für PasswortHash und PasswortPruefen: PBKDF2 (SHA-256, 100000 Runden), Base64-codiert.
    ''' </summary>
    Private Function Ableitung(ByVal Passwort As String, ByVal Salz() As Byte) As String
        Using Pbkdf2 As New Rfc2898DeriveBytes(Passwort, Salz, 100000, HashAlgorithmName.SHA256)
            Return Convert.ToBase64String(Pbkdf2.GetBytes(32))
        End Using
    End Function

End Module
