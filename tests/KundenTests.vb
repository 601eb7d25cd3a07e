''' <summary>
''' Drives the main window through the Umgebung helpers and checks, through its controls and direct
''' SQL, how customers, their info fields, hardware and history entries are stored and shown. Each
''' test runs inside Ui.Run on the shared UI thread. Any dialog that a click opens is answered by a
''' script queued beforehand with Ui.Dialog.
''' </summary>
Public Class KundenTests
    ''' <summary>
    ''' Reads a panel as title=value strings. Each child is a row whose first control holds the
    ''' title and whose second holds the value, so a row with fewer than two controls makes this
    ''' throw.
    ''' </summary>
    Private Shared Function Texte(panel As Control) As String()
        Return panel.Controls.Cast(Of Control).Select(Function(p) p.Controls(0).Text & "=" & p.Controls(1).Text).ToArray()
    End Function

    <Fact>
    Public Sub KundeHinzufuegenUndImHauptfensterZeigen()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   ' The comma checks that a value containing one comes back whole in the info
                   ' panel.
                   Dim id As Integer = Umgebung.NeuerKunde(haupt, "Zeta KG", "Strasse", "Hauptstr. 1,3", "Telefon 1", "0301234")
                   ' A customer written straight into the table must still appear in the list once
                   ' another customer is added.
                   Umgebung.Abfrage("insert into Kunde (Kunde_Id, Name) values (70000, 'Omega')")
                   Umgebung.NeuerKunde(haupt, "alpha GmbH")
                   Assert.Equal({"alpha GmbH", "Omega", "Zeta KG"}, haupt.cmbKunden.Items.Cast(Of String).ToArray())
                   ' SelectedIndex takes the record id here, not a list position, and
                   ' SelectedValue then returns that id.
                   haupt.cmbKunden.SelectedIndex = 70000
                   Assert.Equal(70000, haupt.cmbKunden.SelectedValue)
                   ' Only two info values were given, yet ten KundenInfo rows are expected for the
                   ' new customer.
                   Assert.Equal(10, CInt(Umgebung.Wert("select count(*) from KundenInfo where Kunde_Id = " & id)))
                   haupt.cmbKunden.SelectedIndex = id
                   Dim hw As Integer = Umgebung.NeueHardware(haupt, "Drucker", "Standort", "Büro")
                   haupt.cmbHardware.SelectedIndex = hw
                   Umgebung.NeuerEintrag(haupt, "Toner", New Date(2026, 3, 4))
                   ' Clearing and reselecting makes the panels reload, so the checks below see
                   ' stored data.
                   haupt.cmbKunden.SelectedIndex = -1
                   haupt.cmbKunden.SelectedIndex = id
                   Assert.Contains("Strasse=Hauptstr. 1,3", Texte(haupt.panKundeninfo))
                   Assert.Contains("Telefon 1=0301234", Texte(haupt.panKundeninfo))
                   Assert.Equal({"Drucker"}, haupt.cmbHardware.Items.Cast(Of String).ToArray())
                   haupt.cmbHardware.SelectedIndex = hw
                   Assert.Contains("Standort=Büro", Texte(haupt.panObjektinfo))
                   ' A history row shows its date as day.month.year, followed by the entry text.
                   Assert.Equal({"04.03.2026=Toner"}, Texte(haupt.panObjektHistorie))
                   Assert.IsType(Of Button)(haupt.panObjektHistorie.Controls(0).Controls(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub KundeBearbeitenFuelltSperrtUndSpeichert()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   Dim a As Integer = Umgebung.NeuerKunde(haupt, "Erster", "Mobil 1", "0170")
                   Dim b As Integer = Umgebung.NeuerKunde(haupt, "Zweiter", "Mobil 1", "0171")
                   For Each k As Integer In {a, b}
                       haupt.cmbKunden.SelectedIndex = k
                       Dim gesehen As String = Nothing
                       ' This is queued before the menu click, because the click blocks until the
                       ' modal editor closes. Ui's timer runs the script once the editor is shown,
                       ' and Ui.Feld finds the text boxes by their Tag.
                       Ui.Dialog(Of WelnoTec.KundenHinzufuegen)(Sub(d)
                                                                    gesehen = d.TextBox1.Text & "/" & Ui.Feld(d, "Mobil 1").Text & "/" & Ui.Feld(d, "Fax 1").Text
                                                                    d.TextBox1.Text &= " neu"
                                                                    Ui.Feld(d, "Fax 1").Text = "fax " & k & ",5"
                                                                    d.btnKDspeichern.PerformClick()
                                                                End Sub)
                       haupt.AusgewähltenBearbeitenToolStripMenuItem.PerformClick()
                       ' Each pass must see only the selected customer's values, with the unset
                       ' Fax field empty, so nothing carries over between edits.
                       Assert.Equal(If(k = a, "Erster/0170/", "Zweiter/0171/"), gesehen)
                   Next
                   Assert.Equal({"Erster neu", "Zweiter neu"}, haupt.cmbKunden.Items.Cast(Of String).ToArray())
                   Assert.Equal("fax " & b & ",5", Umgebung.Wert("select KundenInfoWert from KundenInfo where Kunde_Id = " & b & " and KundenInfoTitel = 'Fax 1'"))
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'Kunde' and [USER] = '1'").Count)

                   ' A LOG row from user 2 for customer a marks that customer as held elsewhere,
                   ' so editing is refused.
                   Umgebung.Abfrage("insert into LOG (TABELLE, DATENSATZ, [USER]) values ('Kunde', '" & a & "', '2')")
                   haupt.cmbKunden.SelectedIndex = a
                   haupt.AusgewähltenBearbeitenToolStripMenuItem.PerformClick()
                   Assert.Equal("Der ausgewählte Datensatz wird bereits von einem anderen Mitarbeiter bearbeitet. Versuchen Sie es später noch ein mal.", Ui.Meldungen.Last())
                   haupt.cmbKunden.SelectedIndex = -1
                   haupt.AusgewähltenBearbeitenToolStripMenuItem.PerformClick()
                   Assert.Equal("Es wurde kein gültiger Kunde ausgewählt.", Ui.Meldungen.Last())
                   Assert.Null(Ui.Offen(Of WelnoTec.KundenHinzufuegen)())
               End Sub)
    End Sub
End Class
