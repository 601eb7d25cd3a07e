Public Class HardwareTests
    <Fact>
    Public Sub HardwareHinzufuegenSchreibtObjektUndInfos()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   haupt.btnHardHinzufügen.PerformClick()
                   Assert.Equal("Es wurde kein gültiger Kunde ausgewählt.", Ui.Meldungen.Last())
                   Assert.Null(Umgebung.Wert("select * from Objekt"))
                   Dim kunde As Integer = Umgebung.NeuerKunde(haupt, "Kunde")
                   haupt.cmbKunden.SelectedIndex = kunde
                   Dim hw As Integer = Umgebung.NeueHardware(haupt, "Server", "IP-Adresse", "10.0.0.5", "Zubehör", "USV")
                   Assert.Equal({"Server"}, haupt.cmbHardware.Items.Cast(Of String).ToArray())
                   Assert.Equal(CLng(kunde), CLng(Umgebung.Wert("select Kunde_Id from Objekt where Objekt_Id = " & hw)))
                   Assert.Equal(8, CInt(Umgebung.Wert("select count(*) from ObjektInfo where Objekt_Id = " & hw)))
                   Assert.Equal("USV", Umgebung.Wert("select ObjektInfoWert from ObjektInfo where Objekt_Id = " & hw & " and ObjektInfoTitel = 'Zubehör'"))
                   Dim zweite As String = Nothing
                   Ui.Dialog(Of WelnoTec.HardwareHinzufuegen)(Sub(d)
                                                                  zweite = d.TextBox1.Text & Ui.Feld(d, "IP-Adresse").Text
                                                                  d.Close()
                                                              End Sub)
                   haupt.HinzufügenToolStripMenuItem1.PerformClick()
                   Assert.Equal("", zweite)
                   ' The hardware row can't be written while its table is gone; the save runs after the
                   ' script, so that its messages are answered.
                   Ui.Dialog(Of WelnoTec.HardwareHinzufuegen)(Sub(d)
                                                                  Umgebung.Abfrage("drop table Objekt")
                                                                  d.TextBox1.Text = "Drucker"
                                                                  d.BeginInvoke(New MethodInvoker(Sub()
                                                                                                      d.btnKDspeichern.PerformClick()
                                                                                                      Umgebung.Abfrage("CREATE TABLE [Objekt] ([Objekt_Id] INT IDENTITY(1,1) NOT NULL PRIMARY KEY, [ObjektName] NVARCHAR(100) NULL, [Kunde_Id] INT NOT NULL)")
                                                                                                      d.Close()
                                                                                                  End Sub))
                                                              End Sub)
                   haupt.btnHardHinzufügen.PerformClick()
                   Assert.Equal("Fehler beim einfügen der Hardware", Ui.Meldungen.Last())
                   Assert.Null(Umgebung.Wert("select * from ObjektInfo where Objekt_Id = 0"))
               End Sub)
    End Sub

    <Fact>
    Public Sub HardwareBearbeitenFuelltSperrtUndSpeichert()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   haupt.cmbKunden.SelectedIndex = Umgebung.NeuerKunde(haupt, "Kunde")
                   Dim a As Integer = Umgebung.NeueHardware(haupt, "PC 1", "Benutzer", "anna")
                   Dim b As Integer = Umgebung.NeueHardware(haupt, "PC 2", "Benutzer", "bernd")
                   haupt.AusgewähltenBearbeitenToolStripMenuItem1.PerformClick()
                   Assert.Equal("Es wurde keine gültiger Hardware ausgewählt.", Ui.Meldungen.Last())
                   For Each hw As Integer In {a, b}
                       haupt.cmbHardware.SelectedIndex = hw
                       Dim gesehen As String = Nothing
                       Ui.Dialog(Of WelnoTec.HardwareHinzufuegen)(Sub(d)
                                                                      gesehen = d.TextBox1.Text & "/" & Ui.Feld(d, "Benutzer").Text
                                                                      d.TextBox1.Text &= "x"
                                                                      Ui.Feld(d, "Version").Text = "v" & hw
                                                                      d.btnKDspeichern.PerformClick()
                                                                  End Sub)
                       Ui.Taste(haupt, Keys.Control Or Keys.B)
                       Assert.Equal(If(hw = a, "PC 1/anna", "PC 2/bernd"), gesehen)
                   Next
                   Assert.Equal("PC 2x", Umgebung.Wert("select ObjektName from Objekt where Objekt_Id = " & b))
                   Assert.Equal("v" & b, Umgebung.Wert("select ObjektInfoWert from ObjektInfo where Objekt_Id = " & b & " and ObjektInfoTitel = 'Version'"))
                   Umgebung.Abfrage("insert into LOG (TABELLE, DATENSATZ, [USER]) values ('Objekt', '" & a & "', '2')")
                   haupt.cmbHardware.SelectedIndex = a
                   Ui.Taste(haupt, Keys.Control Or Keys.B)
                   Assert.StartsWith("Der ausgewählte Datensatz wird bereits", Ui.Meldungen.Last())
                   Assert.Null(Ui.Offen(Of WelnoTec.HardwareHinzufuegen)())
               End Sub)
    End Sub

    <Fact>
    Public Sub HistorieneintragHinzufuegenOeffnenUndAendern()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   haupt.cmbKunden.SelectedIndex = Umgebung.NeuerKunde(haupt, "Kunde")
                   haupt.cmbHardware.SelectedIndex = Umgebung.NeueHardware(haupt, "Router")
                   Umgebung.NeuerEintrag(haupt, "Erster", New Date(2026, 1, 2))
                   Umgebung.NeuerEintrag(haupt, "Zweiter", New Date(2026, 2, 3))
                   Assert.Equal(2, haupt.panObjektHistorie.Controls.Count)
                   Dim dritter As String = Nothing
                   Ui.Dialog(Of WelnoTec.frmHistorieHinzu)(Sub(d)
                                                               dritter = d.txtTitel.Text & d.txtBeschreibung.Text
                                                               d.Button1.PerformClick()
                                                           End Sub)
                   haupt.HistorieLogHinzufügenToolStripMenuItem.PerformClick()
                   Assert.Equal("", dritter)
                   Assert.Equal("03.02.2026", Umgebung.Wert("select ObjektHistorieDatum from ObjektHistorie where ObjektHistorieTitel = 'Zweiter'"))
                   For Each titel As String In {"Erster", "Zweiter"}
                       Dim knopf As Control = haupt.panObjektHistorie.Controls.Cast(Of Control).Single(Function(p) p.Controls(1).Text = titel).Controls(1)
                       Dim gesehen As String = Nothing
                       Ui.Dialog(Of WelnoTec.frmHistorienBeschreibung)(Sub(d)
                                                                           gesehen = d.lblDatumWert.Text & "/" & d.txtTitelWert.Text & "/" & d.txtBeschreibungWert.Text
                                                                           d.txtTitelWert.Text = titel & " geändert"
                                                                           d.btnHistorieSpeichern.PerformClick()
                                                                           d.btnSchliessen.PerformClick()
                                                                       End Sub)
                       CType(knopf, Button).PerformClick()
                       Assert.Equal(If(titel = "Erster", "02.01.2026", "03.02.2026") & "/" & titel & "/Beschreibung " & titel, gesehen)
                   Next
                   Assert.Equal(2, CInt(Umgebung.Wert("select count(*) from ObjektHistorie where ObjektHistorieTitel like '%geändert'")))
                   Assert.Contains("Zweiter geändert", haupt.panObjektHistorie.Controls.Cast(Of Control).Select(Function(p) p.Controls(1).Text))
                   Umgebung.Abfrage("update LOG set [USER] = '2' where TABELLE = 'ObjektHistorie'")
                   CType(haupt.panObjektHistorie.Controls(0).Controls(1), Button).PerformClick()
                   Assert.StartsWith("Der ausgewählte Datensatz wird bereits", Ui.Meldungen.Last())
               End Sub)
    End Sub
End Class
