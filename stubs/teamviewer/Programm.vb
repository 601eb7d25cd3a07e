' Stand-in for the remote-maintenance program that WelnoTec's menu "?", Fernwartung starts from
' its program folder. The real program can't be had here; this one only opens a window that says
' what it is.
Imports System.Windows.Forms

Module Programm
    Sub Main()
        Dim f As New Form With {.Text = "Fernwartung (Platzhalter)", .Width = 420, .Height = 120}
        f.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = "Platzhalter für das Fernwartungsprogramm: keine Fernwartung möglich."})
        Application.Run(f)
    End Sub
End Module
