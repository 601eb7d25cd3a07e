Imports System.Data.SqlClient
Imports System.IO

' Test helper: setconf.txt with one client that points at the SQL Server stand-in (port from
' SQL_PORT, given by tests/run), each test with a catalog of its own, and reads of that catalog.
Public Module Umgebung
    Public Katalog As String

    Public ReadOnly Property Setconf As String
        Get
            Return My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\setconf.txt"
        End Get
    End Property

    Public Function Port() As String
        Return If(Environment.GetEnvironmentVariable("SQL_PORT"), "14330")
    End Function

    ''' <summary>Writes setconf.txt as AdminTool does, with a client on a new catalog.</summary>
    Public Sub NeuerMandant(Optional passwort As String = "geheim")
        Katalog = "t" & Guid.NewGuid().ToString("N").Substring(0, 12)
        File.WriteAllText(Setconf, "1.0.2" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                          "Testfirma;127.0.0.1;" & Port() & ";sa;" & passwort & ";" & Katalog & ";MSSQL;1.0" & vbCrLf)
    End Sub

    Public Function Abfrage(sql As String) As List(Of Object())
        Dim zeilen As New List(Of Object())
        Using con As New SqlConnection("Data Source=127.0.0.1," & Port() & ";User ID=sa;Password=geheim;Initial Catalog=" & Katalog & ";Pooling=false")
            con.Open()
            Using rd As SqlDataReader = New SqlCommand(sql, con).ExecuteReader()
                While rd.Read()
                    Dim w(rd.FieldCount - 1) As Object
                    rd.GetValues(w)
                    zeilen.Add(w)
                End While
            End Using
        End Using
        Return zeilen
    End Function

    Public Function Wert(sql As String) As Object
        Dim z As List(Of Object()) = Abfrage(sql)
        Return If(z.Count = 0, Nothing, z(0)(0))
    End Function

    ''' <summary>Logs in with the first user as frmLogin does, and returns the main window.</summary>
    Public Function Anmelden() As WelnoTec.frmTdCRM
        NeuerMandant()
        Dim login As WelnoTec.frmLogin = WelnoTec.My.MyProject.Forms.frmLogin
        login.Show()
        login.UsernameTextBox.Text = "admin"
        login.PasswordTextBox.Text = "admin"
        login.MandantenComboBox.SelectedIndex = 0
        login.OK.PerformClick()
        Return WelnoTec.My.MyProject.Forms.frmTdCRM
    End Function

    ''' <summary>Fills a data sheet dialog: the name box, then each tagged box given as title, value; saves.</summary>
    Private Sub Datenblatt(d As Form, namensfeld As TextBox, name As String, infos As String(), speichern As Button)
        namensfeld.Text = name
        For i As Integer = 0 To infos.Length - 1 Step 2
            Ui.Feld(d, infos(i)).Text = infos(i + 1)
        Next
        speichern.PerformClick()
    End Sub

    ''' <summary>Adds a customer through the main window's button and KundenHinzufuegen; returns its id.</summary>
    Public Function NeuerKunde(haupt As WelnoTec.frmTdCRM, name As String, ParamArray infos As String()) As Integer
        Ui.Dialog(Of WelnoTec.KundenHinzufuegen)(Sub(d) Datenblatt(d, d.TextBox1, name, infos, d.btnKDspeichern))
        haupt.btnKDhinzufügen.PerformClick()
        Return CInt(Wert("select max(Kunde_Id) from Kunde"))
    End Function

    ''' <summary>Adds hardware to the chosen customer through HardwareHinzufuegen; returns its id.</summary>
    Public Function NeueHardware(haupt As WelnoTec.frmTdCRM, name As String, ParamArray infos As String()) As Integer
        Ui.Dialog(Of WelnoTec.HardwareHinzufuegen)(Sub(d) Datenblatt(d, d.TextBox1, name, infos, d.btnKDspeichern))
        haupt.btnHardHinzufügen.PerformClick()
        Return CInt(Wert("select max(Objekt_Id) from Objekt"))
    End Function

    ''' <summary>Adds a history entry to the chosen hardware through frmHistorieHinzu.</summary>
    Public Sub NeuerEintrag(haupt As WelnoTec.frmTdCRM, titel As String, datum As Date)
        Ui.Dialog(Of WelnoTec.frmHistorieHinzu)(Sub(d)
                                                    d.txtTitel.Text = titel
                                                    d.txtBeschreibung.Text = "Beschreibung " & titel
                                                    d.dtpHistorieDatum.Value = datum
                                                    d.Button2.PerformClick()
                                                End Sub)
        haupt.btnHistorieHinzufügen.PerformClick()
    End Sub
End Module
