Imports System.IO

Public Class LoginTests
    ''' <summary>
    ''' Returns the default frmLogin instance after showing it. Showing it runs its load, which
    ''' reads the configuration and may already raise messages or dispose the form.
    ''' </summary>
    Private Shared Function Login() As WelnoTec.frmLogin
        Dim f As WelnoTec.frmLogin = WelnoTec.My.MyProject.Forms.frmLogin
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Fills in one attempt with the first tenant selected and submits it through the OK button.
    ''' </summary>
    Private Shared Sub Versuche(f As WelnoTec.frmLogin, benutzer As String, passwort As String)
        f.UsernameTextBox.Text = benutzer
        f.PasswordTextBox.Text = passwort
        f.MandantenComboBox.SelectedIndex = 0
        f.OK.PerformClick()
    End Sub

    <Fact>
    Public Sub AnmeldungOeffnetHauptfensterUndSchreibtLog()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   ' If login did not open the window, the collected messages become the failure
                   ' text.
                   Assert.True(haupt.Visible, String.Join("|", Ui.Meldungen))
                   ' A successful login writes one LOGIN row for user 1 and one DEMO row under
                   ' LIZENZ.
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LOGIN' and [USER] = '1'").Count)
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LIZENZ' and DATENSATZ = 'DEMO'").Count)
                   ' The saved password setting does not hold the plain text, yet a fresh login
                   ' form shows it again. Assigning Nothing to the default instance disposes it,
                   ' so the next access builds a new form.
                   Assert.DoesNotContain("admin", WelnoTec.My.MySettings.Default.LoginPasswd)
                   WelnoTec.My.MyProject.Forms.frmLogin = Nothing
                   Assert.Equal("admin", Login().PasswordTextBox.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OhneSetconfMeldungUndEnde()
        Ui.Run(Sub()
                   ' Without the configuration file, showing the login form yields this single
                   ' message and disposes the form.
                   File.Delete(Umgebung.Setconf)
                   Dim f As WelnoTec.frmLogin = Login()
                   Assert.Equal({"Bitte erstellen Sie die Konfiguration mit dem Admin-Tool"}, Ui.Meldungen.ToArray())
                   Assert.True(f.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub ListetDieMandantenDieAdminToolSchrieb()
        Ui.Run(Sub()
                   File.Delete(Umgebung.Setconf)
                   Dim a As New AdminTool.Admin
                   a.Show()
                   ' The semicolon in the second name checks that a tenant name containing one is
                   ' listed whole.
                   For Each name As String In {"Erste GmbH", "Zweite; AG"}
                       a.btnMandantHinzu.PerformClick()
                       AdminToolTests.Ausfuellen(a, name, "127.0.0.1", Umgebung.Port(), "sa", "geheim")
                       a.btnSpeichern.PerformClick()
                   Next
                   a.Close()
                   Dim f As WelnoTec.frmLogin = Login()
                   Assert.Equal({"Erste GmbH", "Zweite; AG"}, f.MandantenComboBox.Items.Cast(Of String).ToArray())
                   ' The demo-expired notice is expected among the messages, not as the only one.
                   Assert.Contains("Zeitraum für die Demoversion ist abgelaufen!" & vbNewLine & "Bitte erwerben Sie eine Vollversion!", Ui.Meldungen)
               End Sub)
    End Sub

    <Fact>
    Public Sub JederAnmeldefehlerGibtSeineMeldung()
        Ui.Run(Sub()
                   Umgebung.NeuerMandant()
                   Dim f As WelnoTec.frmLogin = Login()
                   ' Three failures follow in order: no tenant chosen, unknown user, and wrong
                   ' password. The last two messages differ only in the final period.
                   f.MandantenComboBox.SelectedIndex = -1
                   f.OK.PerformClick()
                   Versuche(f, "niemand", "admin")
                   Versuche(f, "admin", "falsch")
                   ' Skip(1) leaves out the message that comes before the three attempts.
                   Assert.Equal({"Sie müssen einen Mandanten auswählen, bevor Sie sich anmelden können!", "Falsche Zugangsdaten", "Falsche Zugangsdaten."},
                                Ui.Meldungen.Skip(1).ToArray())
                   Assert.False(WelnoTec.My.MyProject.Forms.frmTdCRM.Visible)
                   WelnoTec.My.MyProject.Forms.frmLogin = Nothing
                   Ui.Meldungen.Clear()
                   ' A tenant made with "falsch" makes the database refuse the sa login, and that
                   ' server text becomes the second message after the reset.
                   Umgebung.NeuerMandant("falsch")
                   Versuche(Login(), "admin", "admin")
                   Assert.Equal(2, Ui.Meldungen.Count)
                   Assert.StartsWith("Login failed for user 'sa'.", Ui.Meldungen(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub BereitsAngemeldetOderLizenzAufAndererStation()
        Ui.Run(Sub()
                   ' Hiding the window leaves user 1 logged in, so a second login as admin is
                   ' refused.
                   Umgebung.Anmelden().Hide()
                   WelnoTec.My.MyProject.Forms.frmLogin = Nothing
                   Ui.Meldungen.Clear()
                   Dim f As WelnoTec.frmLogin = Login()
                   Versuche(f, "admin", "admin")
                   Assert.Equal("Der Benutzer ist bereits angemeldet.", Ui.Meldungen.Last())
                   ' With the logins cleared, a DEMO licence row owned by another station is
                   ' enough to refuse the login and dispose the form.
                   Umgebung.Abfrage("delete from LOG")
                   Umgebung.Abfrage("insert into LOG (TABELLE, DATENSATZ, [USER]) values ('LIZENZ', 'DEMO', 'ANDERE-STATION')")
                   Versuche(f, "admin", "admin")
                   Assert.Equal("Lizenz ist schon Aktiv", Ui.Meldungen.Last())
                   Assert.True(f.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub AltLSetztLizenzUndAnmeldungenZurueck()
        Ui.Run(Sub()
                   Umgebung.Anmelden().Hide()
                   Dim f As WelnoTec.frmLogin = WelnoTec.My.MyProject.Forms.frmLogin
                   f.Show()
                   Ui.Warte()
                   ' The key combination is sent as real input to the window under the pointer,
                   ' which is placed just inside the login form's corner. The waits let the form
                   ' appear, then let the keys and the answered message box be processed.
                   Process.Start("xdotool", "mousemove " & (f.Left + 20) & " " & (f.Top + 20) & " keydown alt keydown l keyup l keyup alt").WaitForExit()
                   Ui.Warte(1000)
                   Assert.Contains("Alle aktiven Lizenz werden zurückgesetzt. " & vbCrLf & "ACHTUNG: Hierfür dürfen keine weiteren Stationen mehr angemeldet sein!", Ui.Meldungen)
                   ' Alt+L clears every LOG row, licence and login rows alike.
                   Assert.Equal(0, Umgebung.Abfrage("select * from LOG").Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub LizenzaktivierungOhneLizenzdateiBeendet()
        Ui.Run(Sub()
                   Umgebung.NeuerMandant()
                   Dim f As WelnoTec.frmLogin = Login()
                   ' Without a licence file, the activation button reports the missing file and
                   ' closes the form.
                   f.btnMandantenFormShow.PerformClick()
                   Assert.Equal("Die Lizenzdatei fehlt!", Ui.Meldungen.Last())
                   Assert.True(f.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub BeendenEntferntDieLogZeilenDesBenutzersUndEndet()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   Assert.True(WelnoTec.CheckLock("Kunde", 7))
                   haupt.BeendenToolStripMenuItem.PerformClick()
                   ' Quitting removes every LOG row of user 1 but keeps the licence row.
                   Assert.Equal(0, Umgebung.Abfrage("select * from LOG where [USER] = '1'").Count)
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LIZENZ'").Count)
                   ' Either outcome is accepted: the login form may be disposed or only hidden.
                   Assert.True(WelnoTec.My.MyProject.Forms.frmLogin.IsDisposed OrElse Not WelnoTec.My.MyProject.Forms.frmLogin.Visible)
               End Sub)
    End Sub
End Class
