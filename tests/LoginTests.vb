Imports System.IO

Public Class LoginTests
    <Fact>
    Public Sub AnmeldungOeffnetHauptfensterUndSchreibtLog()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   Assert.True(haupt.Visible, String.Join("|", Ui.Meldungen))
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LOGIN' and [USER] = '1'").Count)
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LIZENZ' and DATENSATZ = 'DEMO'").Count)
               End Sub)
    End Sub
End Class
