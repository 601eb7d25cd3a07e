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
                   g.CurrentCell = g.Rows(1).Cells("VORNAME")
                   Assert.Equal("Berg", m.txtMAnachname.Text)
                   Assert.Equal("pw", m.txtMApasswd.Text)

                   m.btnnew.PerformClick()
                   Assert.Equal("", m.txtMAlogin.Text)
                   m.txtMAvorname.Text = "Carl" : m.txtMAnachname.Text = "Claus" : m.txtMAlogin.Text = "carl" : m.txtMApasswd.Text = "geheim" : m.txtpersonalnr.Text = "42"
                   m.btnsave.PerformClick()
                   Assert.Equal("42", Umgebung.Wert("select PERSONALNR from [USER] where USERNAME = 'carl'"))
                   Assert.Equal(3, g.Rows.Count)

                   g.CurrentCell = g.Rows(1).Cells("VORNAME")
                   m.txtMAabteilung.Text = "Technik"
                   m.btnsave.PerformClick()
                   Assert.Equal("Technik", Umgebung.Wert("select ABTEILUNG from [USER] where USERNAME = 'bea'"))

                   g.CurrentCell = g.Rows(2).Cells("VORNAME")
                   Ui.Antworten.Enqueue(DialogResult.No)
                   m.btndelete.PerformClick()
                   Assert.Equal(3, CInt(Umgebung.Wert("select count(*) from [USER]")))
                   Ui.Antworten.Enqueue(DialogResult.Yes)
                   m.btndelete.PerformClick()
                   Assert.Null(Umgebung.Wert("select * from [USER] where USERNAME = 'carl'"))
                   Assert.Equal(2, g.Rows.Count)

                   Ui.Antworten.Enqueue(DialogResult.Cancel)
                   Ui.Taste(m, Keys.Escape)
                   Assert.True(m.Visible)
                   Ui.Taste(m, Keys.Escape)
                   Assert.Equal("alle Eingaben löschen?", Ui.Meldungen.Last())
                   Assert.True(m.IsDisposed)
               End Sub)
    End Sub
End Class
