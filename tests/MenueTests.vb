Imports System.IO

Public Class MenueTests
    ''' <summary>Processes whose command line names the remote-maintenance stand-in.</summary>
    Private Shared Function Fernwartungen() As Integer()
        Return Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit)).
            Where(Function(n)
                      Try
                          Return File.ReadAllText("/proc/" & n & "/cmdline").Contains("teamviewer.exe")
                      Catch ex As IOException
                          Return False
                      End Try
                  End Function).Select(AddressOf Integer.Parse).ToArray()
    End Function

    <Fact>
    Public Sub FernwartungStartetDasProgrammAusDemProgrammordner()
        Ui.Run(Sub()
                   Dim haupt As WelnoTec.frmTdCRM = Umgebung.Anmelden()
                   haupt.FernwartungToolStripMenuItem.PerformClick()
                   Dim ids As Integer() = Fernwartungen()
                   ' Exactly one such process must have started, and it is killed so it does not
                   ' outlive the test.
                   Assert.Single(ids)
                   Process.GetProcessById(ids(0)).Kill()
               End Sub)
    End Sub
End Class
