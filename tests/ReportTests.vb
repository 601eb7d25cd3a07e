''' <summary>
''' Builds one customer with two hardware items and their history, then opens each print function
''' from the main window. Each test counts the rows per table in the data handed to the report
''' window. Bericht finds that window by title, reads its DataSet from Tag and closes it, so a
''' missing or doubled window fails the test.
''' </summary>
Public Class ReportTests
    ''' <summary>The report window that the stand-in opened, and the rows per table that it got.</summary>
    Private Shared Function Bericht(titel As String) As Dictionary(Of String, Integer)
        Dim f As Form = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Text = titel)
        Dim daten As DataSet = CType(f.Tag, DataSet)
        f.Close()
        Return daten.Tables.Cast(Of DataTable).ToDictionary(Function(t) t.TableName, Function(t) t.Rows.Count)
    End Function

    ''' <summary>
    ''' Sets up one customer with one filled info field. Hardware Eins gets a Standort value and
    ''' five history entries, and hardware Zwei gets one entry. Eins is selected at the end, and the
    ''' ids come back through the ByRef parameters.
    ''' </summary>
    Private Shared Function Kundschaft(ByRef kunde As Integer, ByRef hw1 As Integer) As WelnoTec.frmTdCRM
        Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
        kunde = Umgebung.NeuerKunde(haupt, "Kunde", "Strasse", "Weg 1")
        haupt.cmbKunden.SelectedIndex = kunde
        hw1 = Umgebung.NeueHardware(haupt, "Eins", "Standort", "Keller")
        Dim hw2 As Integer = Umgebung.NeueHardware(haupt, "Zwei")
        haupt.cmbHardware.SelectedIndex = hw2
        Umgebung.NeuerEintrag(haupt, "zwei", New Date(2026, 5, 5))
        haupt.cmbHardware.SelectedIndex = hw1
        ' The dates straddle a year end and a month boundary, so the period filter has entries
        ' just inside and just outside.
        For Each d As Date In {New Date(2025, 12, 31), New Date(2026, 1, 1), New Date(2026, 1, 31), New Date(2026, 2, 1), New Date(2027, 1, 15)}
            Umgebung.NeuerEintrag(haupt, "eins", d)
        Next
        Return haupt
    End Function

    <Fact>
    Public Sub KomplettdokumentationUndDesignerMitAllenDaten()
        Ui.Run(Sub()
                   Dim kunde, hw1 As Integer
                   Dim haupt As WelnoTec.frmTdCRM = Kundschaft(kunde, hw1)
                   haupt.KompletteKundendokumentationToolStripMenuItem.PerformClick()
                   ' The six history rows are one for Zwei plus five for Eins. The sixteen
                   ' ObjektInfo rows are eight per hardware, as the single-hardware report shows.
                   Dim alles As New Dictionary(Of String, Integer) From {{"Kunde", 1}, {"KundenInfo", 10}, {"Objekt", 2}, {"ObjektInfo", 16}, {"ObjektHistorie", 6}}
                   Assert.Equal(alles, Bericht("Vorschau - CRM-Druck.frx"))
                   ' Ctrl+Z opens the designer on the same data.
                   Ui.Taste(haupt, Keys.Control Or Keys.Z)
                   Assert.Equal(alles, Bericht("Designer - CRM-Druck.frx"))
                   ' With no customer selected, neither the menu nor Ctrl+Z opens a CRM-Druck
                   ' window.
                   haupt.cmbKunden.SelectedIndex = -1
                   haupt.KompletteKundendokumentationToolStripMenuItem.PerformClick()
                   Ui.Taste(haupt, Keys.Control Or Keys.Z)
                   Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.Text.Contains("CRM-Druck"))
               End Sub)
    End Sub

    <Fact>
    Public Sub HardwareinformationNurDieGewaehlteHardware()
        Ui.Run(Sub()
                   Dim kunde, hw1 As Integer
                   Dim haupt As WelnoTec.frmTdCRM = Kundschaft(kunde, hw1)
                   haupt.ObjektinformationToolStripMenuItem.PerformClick()
                   Dim b As Dictionary(Of String, Integer) = Bericht("Vorschau - HardwareDruck.frx")
                   ' Only the selected hardware Eins is included: its eight info rows, with no
                   ' customer info and no history.
                   Assert.Equal({1, 0, 1, 8, 0}, {b("Kunde"), b("KundenInfo"), b("Objekt"), b("ObjektInfo"), b("ObjektHistorie")})
                   haupt.cmbHardware.SelectedIndex = -1
                   haupt.ObjektinformationToolStripMenuItem.PerformClick()
                   ' The missing hardware selection is reported with this text.
                   Assert.Equal("Bitte Kunden auswählen", Ui.Meldungen.Last())
               End Sub)
    End Sub

    <Fact>
    Public Sub HardwareinformationMitHistorieNurImZeitraum()
        Ui.Run(Sub()
                   Dim kunde, hw1 As Integer
                   Dim haupt As WelnoTec.frmTdCRM = Kundschaft(kunde, hw1)
                   Dim tage As New List(Of String)
                   ' The first period starts in the afternoon of its first day, yet that day's
                   ' midnight entry is kept, so the start bound compares whole days. The entry on
                   ' the day after the period's end is left out.
                   For Each zeitraum As Date() In {({New Date(2026, 1, 1, 15, 0, 0), New Date(2026, 1, 31, 8, 0, 0)}), ({New Date(2025, 12, 1), New Date(2027, 1, 15)})}
                       ' The script is queued again on each pass, because a script is removed once
                       ' it has run.
                       Ui.Dialog(Of WelnoTec.frmHistorienzeitspannenWahl)(Sub(d)
                                                                              d.DateTimePicker1.Value = zeitraum(0)
                                                                              d.DateTimePicker2.Value = zeitraum(1)
                                                                              d.btnOK.PerformClick()
                                                                          End Sub)
                       haupt.ObjektinformationInklHistorieToolStripMenuItem.PerformClick()
                       Dim f As Form = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Text = "Vorschau - CRM-Druck.frx")
                       Dim daten As DataSet = CType(f.Tag, DataSet)
                       f.Close()
                       Assert.Equal(1, daten.Tables("Objekt").Rows.Count)
                       ' Dates are joined after an ordinal string sort, which orders
                       ' day.month.year text by day first, hence the expected order.
                       tage.Add(String.Join(",", daten.Tables("ObjektHistorie").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ObjektHistorieDatum"))).OrderBy(Function(x) x)))
                   Next
                   Assert.Equal({"01.01.2026,31.01.2026", "01.01.2026,01.02.2026,15.01.2027,31.01.2026,31.12.2025"}, tage.ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub HistorieneintragDrucken()
        Ui.Run(Sub()
                   Dim kunde, hw1 As Integer
                   Dim haupt As WelnoTec.frmTdCRM = Kundschaft(kunde, hw1)
                   ' The description dialog opened by the history row's button prints and then
                   ' closes, and printing opens the HistorienEintrag designer window.
                   Ui.Dialog(Of WelnoTec.frmHistorienBeschreibung)(Sub(d)
                                                                       d.btnDruck.PerformClick()
                                                                       d.btnSchliessen.PerformClick()
                                                                   End Sub)
                   CType(haupt.panObjektHistorie.Controls(0).Controls(1), Button).PerformClick()
                   Dim b As Dictionary(Of String, Integer) = Bericht("Designer - HistorienEintrag.frx")
                   ' Expects one row each of customer, hardware and history entry, and no info
                   ' rows.
                   Assert.Equal({1, 1, 1, 0, 0}, {b("Kunde"), b("Objekt"), b("ObjektHistorie"), b("KundenInfo"), b("ObjektInfo")})
               End Sub)
    End Sub
End Class
