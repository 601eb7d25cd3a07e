Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Public Class Lizenzaktivierung


    ''' <summary>
    ''' Any apostrophe typed while this form receives key presses is discarded by marking the event
    ''' handled.
    ''' </summary>
    Private Sub VerhindereApostroph(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = "'" Then
            e.Handled = True
        End If

    End Sub

    Private Sub Lizenzaktivierung_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The license file must sit in the application's startup folder; without it, both the
        ' login form and this form are closed.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\license.td") Then

        Else
            MsgBox("Die Lizenzdatei fehlt!")
            frmLogin.Close()
            Me.Close()
            Exit Sub
        End If

        ' Each line of the file is read as one encrypted entry.
        Dim stream2 As StreamReader = New StreamReader(Application.StartupPath & "\license.td")
        Dim buffer As List(Of String) = New List(Of String)()
        Do While stream2.EndOfStream = False
            buffer.Add(stream2.ReadLine())
        Loop
        stream2.Close()

        Dim iCount As Integer
        Dim plainBytes() As Byte
        Dim cipherBytes() As Byte

        ' Each line is Base64 text: its first 16 bytes are used as the IV, and the rest is
        ' decrypted with a key that is the MD5 hash of a fixed string.
        For Each data As String In buffer
            Dim aesObj As RijndaelManaged = New RijndaelManaged()
            Dim saltSize As Integer = 16

            Dim md5Obj As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
            Dim binaryKey As Byte() = md5Obj.ComputeHash(Encoding.UTF8.GetBytes("LICENSE_FILE_KEY_PLACEHOLDER"))
            md5Obj.Clear()

            cipherBytes = Convert.FromBase64String(data)
            Dim ms As MemoryStream = New MemoryStream(cipherBytes)
            Dim saltBytes As Byte() = New Byte(15) {}
            ms.Read(saltBytes, 0, saltSize)
            aesObj.IV = saltBytes
            aesObj.Key = binaryKey
            Dim decryptor As CryptoStream = New CryptoStream(ms, aesObj.CreateDecryptor(), CryptoStreamMode.Read)
            ' The buffer is sized from the ciphertext length, and iCount holds how many plaintext
            ' bytes were actually produced, so only those bytes are decoded.
            plainBytes = New Byte(CInt(ms.Length - saltSize)) {}
            iCount = decryptor.Read(plainBytes, 0, plainBytes.Length)
            ListBox1.Items.Add(Encoding.UTF8.GetString(plainBytes, 0, iCount))
            decryptor.Close()
            aesObj.Clear()

        Next data

        ' An empty file adds no items, so reading item 0 then throws.
        TextBox1.Text = ListBox1.Items(0)

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim ASumE As Integer
        ASumE = 0
        ' This sums each character's 1-based position in the alphabet string. Characters not in
        ' that string give IndexOf -1 and add 0. For example, "Ab" gives 1 + 28 = 29.
        For Each auchstabe As Char In TextBox1.Text
        Dim Az As Integer
        Az = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZüäößÜÄÖ".IndexOf(auchstabe)
            Az = Az + 1
            ASumE = ASumE + Az.ToString
        Next

        Dim letterSum As String
        letterSum = ""

        For Each item As String In ListBox1.Items
            ' The entered number must match a decrypted entry exactly, including case.
            If String.Equals(item, TextBox2.Text, StringComparison.Ordinal) Then
                letterSum = "true"
                Exit For
            End If
        Next

        If letterSum <> "true" Then
            MsgBox("Lizenznummer ungültig")
            frmLogin.Close()
            Me.Close()
            Exit Sub
        End If

        Dim numyear As Double
        Dim str3 As String
        Dim str2 As String
        Dim strmonth As String
        Dim str4 As String
        Dim str1 As String
        Dim year As String
        Dim year2 As String
        Dim calcedmonth As String
        Dim calcedyear As String

        str1 = ""
        str2 = ""
        str3 = ""
        str4 = ""
        strmonth = ""
        year = ""
        year2 = ""
        calcedmonth = ""
        calcedyear = ""

        ' The number needs at least five dash-separated parts; fewer parts make the indexing below
        ' throw.
        Dim str5 As String() = TextBox2.Text.Split(New Char() {"-"c})
        str1 = str5(0)
        str2 = str5(1)
        str3 = str5(2)
        str4 = str5(3)
        strmonth = str5(4)
        Dim divyear As Integer
        divyear = 1634
        numyear = strmonth - 57 + 900

        ' The second part divided by 30 must equal the letter sum. For example, 870 / 30 = 29
        ' matches "Ab". The third part divided by 1634 must round to 1.
        calcedmonth = str2 / 30
        calcedyear = Math.Round(str3 / divyear)

        letterSum = ""
        If calcedmonth = ASumE And calcedyear = 1 Then
            ' The license is stored only after both checks pass. Each failure path exits before
            ' the save below.
            My.Settings.license = TextBox2.Text
            letterSum = "true"
        End If

        If letterSum <> "true" Then
            MsgBox("Lizenznummer ungültig")
            frmLogin.Close()
            Me.Close()
            Exit Sub
        End If

        If letterSum = "true" Then
            MsgBox("Lizenznummer aktiviert")
            Me.Close()
        End If

        My.Settings.Save()

    End Sub
End Class
