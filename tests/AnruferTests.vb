Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class AnruferTests
    ''' <summary>
    ''' Hands the arguments to the running main window as a second start of the program does:
    ''' the COPYDATASTRUCT built as frmLogin builds it, sent as WM_COPYDATA through the window
    ''' system's SendMessage (user32's is not to be had here, so Mono's own).
    ''' </summary>
    Private Shared Function Anruf(haupt As Form, ParamArray args As String()) As WelnoTec.frmTdCRM
        Dim c As String = String.Join("|", args) & vbNullChar
        Dim cds As New WelnoTec.COPYDATASTRUCT With {.dwData = IntPtr.Zero, .cbData = c.Length, .lpData = Marshal.StringToHGlobalAnsi(c)}
        Dim cdPtr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(cds))
        Marshal.StructureToPtr(cds, cdPtr, False)
        Dim vorher As WelnoTec.frmTdCRM() = Application.OpenForms.OfType(Of WelnoTec.frmTdCRM).ToArray()
        Dim xplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim msg As Object = [Enum].ToObject(GetType(Form).Assembly.GetType("System.Windows.Forms.Msg"), &H4A)
        xplat.GetMethod("SendMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(IntPtr), msg.GetType(), GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {haupt.Handle, msg, IntPtr.Zero, cdPtr})
        Marshal.FreeHGlobal(cds.lpData)
        Marshal.FreeHGlobal(cdPtr)
        Return Application.OpenForms.OfType(Of WelnoTec.frmTdCRM).Except(vorher).SingleOrDefault()
    End Function

    <Fact>
    Public Sub AnruferFensterWaehltDenPassendstenKunden()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   Dim a As Integer = Umgebung.NeuerKunde(haupt, "Anton", "Telefon 2", "0301234", "Strasse", "Lindenweg 5")
                   Dim b As Integer = Umgebung.NeuerKunde(haupt, "Berta", "Strasse", "Lindenallee 7", "PLZ / Ort", "10115 Berlin", "Ansprechpartner 1", "Frau Weber")

                   Dim f As WelnoTec.frmTdCRM = Anruf(haupt, "nummer=0301234")
                   Assert.Equal(a, f.cmbKunden.SelectedValue)
                   f.Close()
                   f = Anruf(haupt, "strasse=linden", "ort=Berlin", "nachname=Weber", "nummer=")
                   Assert.Equal(b, f.cmbKunden.SelectedValue)
                   f.Close()
                   f = Anruf(haupt, "nummer=0301234", "strasse=linden")
                   Assert.Equal(a, f.cmbKunden.SelectedValue)
                   f.Close()
                   Assert.True(haupt.Visible)
                   Assert.False(WelnoTec.My.MyProject.Forms.frmLogin.IsDisposed)
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LOGIN'").Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub NachrichtenfilterZeigtDenUnicodeText()
        Ui.Run(Sub()
                   Dim text As String = "nummer=0301234"
                   Dim cds As New WelnoTec.COPYDATASTRUCT With {.cbData = text.Length * 2, .lpData = Marshal.StringToHGlobalUni(text)}
                   Dim cdPtr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(cds))
                   Marshal.StructureToPtr(cds, cdPtr, False)
                   Assert.True(New WelnoTec.NachrichtenWatch().PreFilterMessage(Message.Create(IntPtr.Zero, &H4A, IntPtr.Zero, cdPtr)))
                   Marshal.FreeHGlobal(cds.lpData)
                   Marshal.FreeHGlobal(cdPtr)
                   Assert.Equal({text}, Ui.Meldungen.ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub OhneTrefferMeldungUndHauptfensterBleibt()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   Umgebung.NeuerKunde(haupt, "Anton", "Telefon 1", "0301234")
                   Dim f As WelnoTec.frmTdCRM = Anruf(haupt, "nummer=999", "vorname=Niemand")
                   Ui.Warte()
                   Assert.Equal("Kein Kundeneintrag gefunden.", Ui.Meldungen.Last())
                   Assert.True(f.IsDisposed)
                   f = Anruf(haupt, "ausgehend=1", "nummer=")
                   Ui.Warte()
                   Assert.Equal({"Kein Kundeneintrag gefunden.", "Kein Kundeneintrag gefunden."}, Ui.Meldungen.Skip(Ui.Meldungen.Count - 2).ToArray())
                   Assert.True(f.IsDisposed)
                   Assert.True(haupt.Visible)
                   Assert.False(WelnoTec.My.MyProject.Forms.frmLogin.IsDisposed)
                   Assert.Equal(1, Umgebung.Abfrage("select * from LOG where TABELLE = 'LOGIN'").Count)
               End Sub)
    End Sub
End Class
