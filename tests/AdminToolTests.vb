Imports System.IO

Public Class AdminToolTests
    Private Shared Function Oeffnen() As AdminTool.Admin
        Dim f As New AdminTool.Admin
        f.Show()
        Return f
    End Function

    Friend Shared Sub Ausfuellen(f As AdminTool.Admin, mandant As String, server As String, port As String, benutzer As String, passwort As String)
        f.txtMandant.Text = mandant : f.txtServer.Text = server : f.txtPort.Text = port
        f.txtBenutzer.Text = benutzer : f.txtPasswort.Text = passwort : f.txtDatenbank.Text = "crm"
        f.ComboBox1.SelectedItem = "MS-SQL"
    End Sub

    <Fact>
    Public Sub OhneSetconfWirdDieDateiAngelegtUndBeimSchliessenGeschrieben()
        Ui.Run(Sub()
                   File.Delete(Umgebung.Setconf)
                   Dim f As AdminTool.Admin = Oeffnen()
                   Assert.True(File.Exists(Umgebung.Setconf))
                   Assert.Equal(0, f.DataGridView1.Rows.Count)
                   f.btnMandantHinzu.PerformClick()
                   Assert.Equal("", f.txtMandant.Text)
                   Assert.Equal("1.0", f.txtDBVersion.Text)
                   Ausfuellen(f, "Firma A", "localhost", "1433", "sa", "p;w")
                   f.ComboBox1.SelectedIndex = -1
                   f.btnSpeichern.PerformClick()
                   f.Close()
                   Assert.Contains("Konfiguration in Config-Datei geschrieben", Ui.Meldungen)
                   Dim zeilen As String() = File.ReadAllLines(Umgebung.Setconf)
                   Assert.Equal(6, zeilen.Length)
                   Assert.Equal("Firma A;localhost;1433;sa;""p;w"";crm;;1.0", zeilen(5))
                   Assert.Equal("p;w", Oeffnen().DataGridView1.Rows(0).Cells("Passwort").Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub JedesLeerePflichtfeldMeldetSichUndFuegtNichtsHinzu()
        Ui.Run(Sub()
                   File.Delete(Umgebung.Setconf)
                   Dim f As AdminTool.Admin = Oeffnen()
                   Dim felder As TextBox() = {f.txtMandant, f.txtServer, f.txtBenutzer, f.txtPasswort, f.txtPort}
                   For Each leer As TextBox In felder
                       Ausfuellen(f, "M", "S", "1433", "B", "P")
                       leer.Text = ""
                       f.btnSpeichern.PerformClick()
                   Next
                   Assert.Equal({"Bitte geben Sie den MandantenNamen an!", "Bitte geben Sie die Serveradresse an!",
                                 "Bitte geben Sie den Datenbankbenutzer an!",
                                 "Bitte geben Sie das Datenbankpasswort für den angegebenen Benutzer an!",
                                 "Bitte geben Sie den Port für die Datenverbindung an"}, Ui.Meldungen.ToArray())
                   Assert.Equal(0, f.DataGridView1.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub ListetMandantenAendertUndLoeschtNachRueckfrage()
        Ui.Run(Sub()
                   File.WriteAllLines(Umgebung.Setconf, {"", "", "", "", "", "A;s1;1;u;p;d;MS-SQL;1.0", "B;s2;2;u;p;d;MS-SQL;1.0", "C;s3;3;u;p;d;MS-SQL;1.0"})
                   Dim f As AdminTool.Admin = Oeffnen()
                   Assert.Equal(3, f.DataGridView1.Rows.Count)
                   f.DataGridView1.CurrentCell = f.DataGridView1.Rows(1).Cells(0)
                   Assert.Equal("s2", f.txtServer.Text)
                   f.txtServer.Text = ""
                   f.btnMandantEdit.PerformClick()
                   Assert.Equal("s2", f.DataGridView1.Rows(1).Cells("Server").Value)
                   f.txtServer.Text = "neu"
                   f.btnMandantEdit.PerformClick()
                   Assert.Equal("neu", f.DataGridView1.Rows(1).Cells("Server").Value)
                   Ui.Antworten.Enqueue(DialogResult.No)
                   f.delete.PerformClick()
                   Assert.Equal(3, f.DataGridView1.Rows.Count)
                   f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(0)
                   Ui.Antworten.Enqueue(DialogResult.Yes)
                   f.delete.PerformClick()
                   f.Close()
                   Assert.Equal({"", "", "", "", "", "B;neu;2;u;p;d;MS-SQL;1.0", "C;s3;3;u;p;d;MS-SQL;1.0"}, File.ReadAllLines(Umgebung.Setconf))
               End Sub)
    End Sub
End Class
