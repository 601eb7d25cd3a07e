Imports System.IO
Imports System.Xml
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.Security.Cryptography

Public Class frmLogin

    Public myConfig As ArrayList
    ''' <summary>
    ''' Holds the first five lines of setconf.txt in file order, filled once by Login_Load before
    ''' the client lines are read.
    ''' </summary>
    Dim Anwendungseinstellungen As New List(Of String)
    ''' <summary>
    ''' One string array per client line of setconf.txt. Index 0 is the name shown in the combo box,
    ''' and 1 to 5 are server, port, database user, password and database. The list position equals
    ''' the combo box index, because both are filled by the same counter in Login_Load.
    ''' </summary>
    Dim Mandanten As New List(Of String())
    ''' <summary>
    ''' Win32 SendMessage, used by Login_Load to hand this process's command-line arguments to an
    ''' instance that is already running.
    ''' </summary>
    Public Declare Function SendMessage Lib "User32" Alias "SendMessage" (ByVal _
 Handle As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As _
 IntPtr) As IntPtr
    ''' <summary>
    ''' Message id for WM_COPYDATA, which makes Windows copy the COPYDATASTRUCT data into the
    ''' receiving process.
    ''' </summary>
    Friend Const WM_COPYDATA As Integer = &H4A
    ''' <summary>
    ''' Connects to the chosen client's database, checks the user, records the login and the license
    ''' use in table LOG, then opens frmTdCRM. Every failure shows a message and leaves the login
    ''' form open, except a failed connection or a license active elsewhere, which close it.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        'Authenticate
        Dim fData As Dictionary(Of String, Object)
        ' A selection is required because its index is used directly as the position in Mandanten.
        If Me.MandantenComboBox.SelectedIndex = -1 Then

            MsgBox("Sie müssen einen Mandanten auswählen, bevor Sie sich anmelden können!")
        Else
            Dim mandantIndex As Integer = MandantenComboBox.SelectedIndex
            My.Settings.Server = Mandanten(mandantIndex)(1)
            My.Settings.Port = Mandanten(mandantIndex)(2)
            My.Settings.DbUser = Mandanten(mandantIndex)(3)
            My.Settings.Passwd = Mandanten(mandantIndex)(4)
            My.Settings.Datab = Mandanten(mandantIndex)(5)
            Dim objDB As SqlHelper
            Dim myConnections As New ArrayList
            Dim objDBex As Exception
            ' The values are added in a fixed order (server, port, user, password, database);
            ' SqlHelper receives them as one positional list.
            myConnections.Add(My.Settings.Server)
            myConnections.Add(My.Settings.Port)
            myConnections.Add(My.Settings.DbUser)
            myConnections.Add(My.Settings.Passwd)
            myConnections.Add(My.Settings.Datab)
            Try
                objDB = New SqlHelper(myConnections)
            Catch objDBex
                MsgBox(objDBex.Message)
                Me.Close()
                Exit Sub
            End Try
            myConnections.Clear()
            fData = objDB.FindBy("USER", "USERNAME", Me.UsernameTextBox.Text, "*")
            ' No USER row for the typed name means the login is rejected before any password
            ' check.
            If IsNothing(fData) = True Then MsgBox("Falsche Zugangsdaten") : Exit Sub
            ' licensecheck, run during Login_Load, assigns the license setting in memory before it
            ' can return, so this stops only when that setting is still empty.
            If My.Settings.license = "" Then MsgBox("Keine Aktive Lizenz!") : Exit Sub

            If PasswortPruefen(Me.PasswordTextBox.Text, fData("PASSWD")) Then

                ' Name, encrypted password and client index are saved before the duplicate-login
                ' check, so Login_Load restores them next time even if the login stops below.
                My.Settings.LoginName = Me.UsernameTextBox.Text
                ' Kept encrypted for this Windows user (DPAPI), not in plain text.
                My.Settings.LoginPasswd = Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(Me.PasswordTextBox.Text), Nothing, DataProtectionScope.CurrentUser))
                My.Settings.LoginMandant = Me.MandantenComboBox.SelectedIndex
                My.Settings.Save()




                ' An existing LOG row with this user id and TABELLE = LOGIN counts as an open
                ' session and blocks a second login.
                If objDB.GetRecId("LOG", New Dictionary(Of String, Object) From {{"USER", fData("USER_Id")}, {"TABELLE", "LOGIN"}}) > 0 Then

                    MsgBox("Der Benutzer ist bereits angemeldet.")
                    Exit Sub
                Else

                    ' The id of the new LOGIN row is kept in LoginID.
                    My.Settings.LoginID = objDB.InsertRow("LOG", New Dictionary(Of String, Object) From {{"TABELLE", "LOGIN"}, {"DATENSATZ", "LOGIN"}, {"USER", fData("USER_Id")}})
                    My.Settings.userid = fData("USER_Id")

                    'Wenn Lizenz Eindeutig, dann einloggen!
                    Dim rec As Dictionary(Of String, Object)
                    ' The license use is a LOG row whose DATENSATZ is the license key and whose
                    ' USER column holds a machine name. The first login anywhere creates it, later
                    ' logins from the same machine pass, and logins from another machine are
                    ' refused.
                    rec = objDB.FindBy("LOG", "DATENSATZ", My.Settings.license, "*")
                    If IsNothing(rec) Then
                        objDB.InsertRow("LOG", New Dictionary(Of String, Object) From {{"DATENSATZ", My.Settings.license}, {"USER", Environment.MachineName}, {"TABELLE", "LIZENZ"}})
                    Else
                        ' Example: the row holds license DEMO and machine PC1; a login from PC2
                        ' reaches the message, while one from PC1 falls through to opening
                        ' frmTdCRM.
                        If rec.Item("DATENSATZ") = My.Settings.license And Not rec.Item("USER") = Environment.MachineName Then
                            'nächster Fall Lizenz ist aktiv und Anmeldung erfolgt auf einer anderen Workstation..
                            MsgBox("Lizenz ist schon Aktiv")
                            ' The LOGIN row inserted above stays in LOG; the Alt+L reset in
                            ' funktionstasten removes such rows.
                            Me.Close()
                            Exit Sub
                        End If

                    End If

                End If
                'exit window
                frmTdCRM.Show()
                ' Hiding rather than closing keeps this form's instance alive while frmTdCRM is
                ' shown.
                Me.Hide()
            Else
                MsgBox("Falsche Zugangsdaten.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reaches the form's own KeyPress handler only because Login_Load sets KeyPreview, so
    ''' apostrophes are dropped in every field.
    ''' </summary>
    Private Sub VerhindereApostroph(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Verhindert die Eingabe von Hochkommata
        If CStr(e.KeyChar) = "'" Then
            e.Handled = True
        End If
    End Sub

    Private Sub funktionstasten(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        ' The comparison needs Alt alone; Ctrl+Alt+L or Shift+Alt+L does not start the reset.
        If e.KeyCode = Keys.L And Control.ModifierKeys = Keys.Alt Then

            MsgBox("Alle aktiven Lizenz werden zurückgesetzt. " & vbCrLf & "ACHTUNG: Hierfür dürfen keine weiteren Stationen mehr angemeldet sein!")


            If Me.MandantenComboBox.SelectedIndex = -1 Then

                MsgBox("Sie müssen einen Mandanten auswählen, bevor Sie sich anmelden können!")
            Else
                Dim mandantIndex As Integer = MandantenComboBox.SelectedIndex
                My.Settings.Server = Mandanten(mandantIndex)(1)
                My.Settings.Port = Mandanten(mandantIndex)(2)
                My.Settings.DbUser = Mandanten(mandantIndex)(3)
                My.Settings.Passwd = Mandanten(mandantIndex)(4)
                My.Settings.Datab = Mandanten(mandantIndex)(5)
                Dim objDB As SqlHelper
                Dim myConnections As New ArrayList
                Dim objDBex As Exception
                myConnections.Add(My.Settings.Server)
                myConnections.Add(My.Settings.Port)
                myConnections.Add(My.Settings.DbUser)
                myConnections.Add(My.Settings.Passwd)
                myConnections.Add(My.Settings.Datab)

                Me.KeyPreview = True

                Try
                    objDB = New SqlHelper(myConnections)
                Catch objDBex
                    MsgBox(objDBex.Message)
                    Me.Close()
                    Exit Sub
                End Try
                myConnections.Clear()

                ' The deletes have no user or machine condition, so every license and login row of
                ' the chosen client's LOG table is removed, not just this station's.
                objDB.DelRow("LOG", New Dictionary(Of String, String) From {{"TABELLE", "LIZENZ"}})
                objDB.DelRow("LOG", New Dictionary(Of String, String) From {{"TABELLE", "LOGIN"}})

                e.Handled = True

            End If

        End If

        ' Enter anywhere on the form runs the same path as clicking OK.
        If e.KeyCode = Keys.Enter Then
            OK.PerformClick()

        End If



    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        'Auth Canceled
        Me.Close()

    End Sub

    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' More than one process with this name means another instance already runs; this one
        ' forwards its arguments and closes.
        Dim processes() As Process = _
Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)

        If processes.Length > 1 Then
            If My.Application.CommandLineArgs.Count > 0 Then
                For Each targetProgram As Process In processes
                    Dim currentProcess As Process = _
                    Process.GetCurrentProcess
                    ' Skips its own window so the arguments go only to the other instances.
                    If Not currentProcess.MainWindowHandle = _
                    targetProgram.MainWindowHandle Then
                        Dim result As IntPtr
                        Dim c As String = String.Empty
                        For Each arg As String In My.Application.CommandLineArgs
                            c = c & arg & "|"
                        Next
                        ' Arguments are joined with "|", the trailing "|" is cut and a null is
                        ' appended. Example: a and b give "a|b" plus null, so cbData is 4.
                        c = c.Substring(0, c.Length - 1)
                        c = c & vbNullChar
                        Dim cds As New COPYDATASTRUCT
                        With cds
                            ' dwData carries this process's window handle to the receiver.
                            .dwData = Process.GetCurrentProcess.MainWindowHandle
                            .cbData = c.Length
                            .lpData = Marshal.StringToHGlobalAnsi(c)
                        End With
                        ' The structure and the ANSI string are freed right after SendMessage,
                        ' which returns only once the target window has handled the message.
                        Dim cdPtr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(cds))
                        Marshal.StructureToPtr(cds, cdPtr, False)
                        result = SendMessage(targetProgram.MainWindowHandle, _
                            WM_COPYDATA, IntPtr.Zero, cdPtr)
                        Marshal.FreeHGlobal(cds.lpData)
                        Marshal.FreeHGlobal(cdPtr)
                    End If
                Next
            End If

            ' A second instance always closes here, whether or not it had arguments to forward.
            Me.Close()
            Exit Sub
        End If

        Me.KeyPreview = True

        ' setconf.txt is expected in the folder one level above the all-users application data
        ' folder.
        If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\setconf.txt") = False Then

            MsgBox("Bitte erstellen Sie die Konfiguration mit dem Admin-Tool")
            Me.Close()
            Exit Sub
        End If

        Dim sr As New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\setconf.txt")
        Dim zz As Integer = 0
        ' The loop runs for zz = 0 to 4, reading exactly five header lines; past the end of the
        ' file ReadLine adds Nothing.
        Do
            Anwendungseinstellungen.Add(sr.ReadLine)
            zz += 1
        Loop While zz <= 4
        Dim zeile(6) As String

        Dim z As Integer = 0

        Do While sr.EndOfStream = False

            zeile = Felder(sr.ReadLine, ";"c)
            ' z keeps the combo box index in step with the position in Mandanten.
            MandantenComboBox.AddItem(z, zeile(0))
            z = z + 1
            Mandanten.Add(zeile)

        Loop

        sr.Close()


        'Feld Mandant
        UsernameTextBox.Text = My.Settings.LoginName
        ' Restored only where it decrypts: an empty setting, or one kept in plain text before, is not.
        Try
            PasswordTextBox.Text = System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(My.Settings.LoginPasswd), Nothing, DataProtectionScope.CurrentUser))
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException
        End Try
        ' The stored client index is applied only when it is numeric.
        If IsNumeric(My.Settings.LoginMandant) = True Then MandantenComboBox.SelectedIndex = My.Settings.LoginMandant

        ' Sets the license settings that OK_Click checks; the passed code is not read.
        licensecheck("")


    End Sub

    ''' <summary>
    ''' The values of one client line of setconf.txt; AdminTool writes a value that holds the
    ''' separator in quotes.
    ''' </summary>
    Private Function Felder(ByVal Zeile As String, ByVal Trenner As Char) As String()
        ' TextFieldParser honours quotes, so a;"b;c";d yields a, b;c and d. TrimWhiteSpace = False
        ' keeps spaces inside values.
        Dim Leser As New FileIO.TextFieldParser(New StringReader(Zeile)) With {.TrimWhiteSpace = False}
        Leser.SetDelimiters(Trenner)
        ' ReadFields returns Nothing for an empty line; a one-element array keeps index 0 usable
        ' for the combo box.
        Return If(Leser.ReadFields(), {""})
    End Function

    Private Function SerializeToXml(ByRef aList As Dictionary(Of String, Object)) As String
        Dim doc As New XmlDocument()
        Dim serializer As New XmlSerializer(GetType(Object))
        Dim stream As New MemoryStream
        Try
            serializer.Serialize(stream, aList)
            ' The stream is rewound so XmlDocument.Load reads the markup from its start.
            stream.Position = 0
            doc.Load(stream)
            Return doc.InnerXml
        Catch ex As Exception
            Throw ex
        Finally
            stream.Close()
            stream.Dispose()
        End Try
    End Function

    Private Function DeSerializeToArrayList(ByRef serializedXml As String) As ArrayList
        Dim serializer As New XmlSerializer(GetType(ArrayList))
        Dim reader As XmlReader = XmlReader.Create(New StringReader(serializedXml))
        Try
            Dim retVal = serializer.Deserialize(reader)
            Return CType(retVal, ArrayList)
        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed in every case, including when deserialization throws.
            reader.Close()
        End Try
    End Function

    Private Sub btnMandantenFormShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMandantenFormShow.Click
        Lizenzaktivierung.Show()

    End Sub

    Private Sub licensecheck(licensecode As String)
        ' The license name and key are assigned unconditionally; licensecode plays no part.
        My.Settings.licensename = "DEMO | td-fashion (C) evvebex"
        My.Settings.license = "DEMO"

        Dim datum As DateTime = Date.Now
        ' Format returns the year as text, which is converted to Integer when stored.
        Dim jahr As Integer = Format(datum, "yyyy")
        My.Settings.LimitJahr = jahr

        Dim jahrgrenze As Integer = 2013
        ' Example: in 2014, 2013 < 2014 holds, the message is shown and Save is skipped here,
        ' while the values assigned above stay in memory for this session.
        If jahrgrenze < Date.Now.Year Then
            MsgBox("Zeitraum für die Demoversion ist abgelaufen!" & vbNewLine & "Bitte erwerben Sie eine Vollversion!")
            Return
        End If
        My.Settings.Save()
    End Sub

End Class
