''' <summary>
''' Walks the employee list window, opened from the main menu, through listing, creating, editing
''' and deleting users, checking each step against the USER table. Message boxes asking for
''' confirmation are answered from Ui.Antworten, and unanswered ones get OK.
''' </summary>
Public Class MitarbeiterTests
    <Fact>
    Public Sub BenutzerListenAnlegenAendernLoeschenUndSchliessen()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   Umgebung.Abfrage("insert into [USER] (USERNAME, VORNAME, NACHNAME, PASSWD) values ('bea', 'Bea', 'Berg', 'pw')")
                   haupt.BenutzerToolStripMenuItem1.PerformClick()
                   Dim m As WelnoTec.Mitarbeiter = Ui.Offen(Of WelnoTec.Mitarbeiter)()
                   Dim g As DataGridView = m.dgvmitarbeiter
                   Assert.Equal({"admin", "bea"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("USERNAME").Value)).ToArray())
                   ' Selecting a row fills the fields, but the password box stays empty.
                   g.CurrentCell = g.Rows(1).Cells("VORNAME")
                   Assert.Equal("Berg", m.txtMAnachname.Text)
                   Assert.Equal("", m.txtMApasswd.Text)

                   m.btnnew.PerformClick()
                   Assert.Equal("", m.txtMAlogin.Text)
                   m.txtMAvorname.Text = "Carl" : m.txtMAnachname.Text = "Claus" : m.txtMAlogin.Text = "carl" : m.txtMApasswd.Text = "geheim" : m.txtpersonalnr.Text = "42"
                   m.btnsave.PerformClick()
                   Assert.Equal("42", Umgebung.Wert("select PERSONALNR from [USER] where USERNAME = 'carl'"))
                   Assert.Equal(3, g.Rows.Count)
                   ' The password is not stored as the typed text.
                   Assert.DoesNotContain("geheim", CStr(Umgebung.Wert("select PASSWD from [USER] where USERNAME = 'carl'")))
                   Assert.Equal(CStr(g.CurrentRow.Cells("USERNAME").Value), m.txtMAlogin.Text)
                   ' A second save, with the new user still selected, updates its stored number.
                   m.txtpersonalnr.Text = "43"
                   m.btnsave.PerformClick()
                   Assert.Equal("43", Umgebung.Wert("select PERSONALNR from [USER] where USERNAME = '" & m.txtMAlogin.Text & "'"))
                   ' The new user can log in with the password typed into the list.
                   Dim login As WelnoTec.frmLogin = WelnoTec.My.MyProject.Forms.frmLogin
                   login.Show()
                   login.UsernameTextBox.Text = "carl" : login.PasswordTextBox.Text = "geheim"
                   login.OK.PerformClick()
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG, [USER] where TABELLE = 'LOGIN' and [LOG].[USER] = USER_Id and USERNAME = 'carl'").Count)

                   ' Saving bea with the password box empty keeps her stored password, and the
                   ' comma in the department is kept whole.
                   g.CurrentCell = g.Rows(1).Cells("VORNAME")
                   m.txtMAabteilung.Text = "Technik 3,4"
                   m.btnsave.PerformClick()
                   Assert.Equal("Technik 3,4", Umgebung.Wert("select ABTEILUNG from [USER] where USERNAME = 'bea'"))
                   Assert.Equal("pw", Umgebung.Wert("select PASSWD from [USER] where USERNAME = 'bea'"))

                   g.CurrentCell = g.Rows(2).Cells("VORNAME")
                   ' No keeps the user and Yes deletes it. With no current row, a Yes deletes
                   ' nothing.
                   Ui.Antworten.Enqueue(DialogResult.No)
                   m.btndelete.PerformClick()
                   Assert.Equal(3, CInt(Umgebung.Wert("select count(*) from [USER]")))
                   Ui.Antworten.Enqueue(DialogResult.Yes)
                   m.btndelete.PerformClick()
                   Assert.Null(Umgebung.Wert("select * from [USER] where USERNAME = 'carl'"))
                   Assert.Equal(2, g.Rows.Count)
                   g.CurrentCell = Nothing
                   Ui.Antworten.Enqueue(DialogResult.Yes)
                   m.btndelete.PerformClick()
                   ' Drops the queued answer if no message box took it, so it cannot answer a
                   ' later box.
                   Ui.Antworten.Clear()
                   Assert.Equal(2, CInt(Umgebung.Wert("select count(*) from [USER]")))

                   ' Escape asks before closing. Cancel leaves the window open, while the default
                   ' OK on the second press closes and disposes it.
                   Ui.Antworten.Enqueue(DialogResult.Cancel)
                   Ui.Taste(m, Keys.Escape)
                   Assert.True(m.Visible)
                   Ui.Taste(m, Keys.Escape)
                   Assert.Equal("alle Eingaben löschen?", Ui.Meldungen.Last())
                   Assert.True(m.IsDisposed)
               End Sub)
    End Sub
End Class
