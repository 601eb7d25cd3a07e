Imports System.IO
Public Class Admin
    ''' <summary>
    ''' Not read or written anywhere in this class.
    ''' </summary>
    Dim Mandanten As New Dictionary(Of String, String)                      'Dictionary, das Name : Benutzerdaten speichert
    ''' <summary>
    ''' Holds the first five lines of setconf.txt exactly as read, and CreateConfig writes them
    ''' back, in the same order, ahead of the client rows.
    ''' </summary>
    Dim Anwendungseinstellungen As New List(Of String)                      'enthält die Anwendungseinstellungen
    Dim Leser As StreamReader
    Dim Schreiber As StreamWriter
    Dim progversion As String = "1.0.2"
    Dim dbversion As String = "1.0"
    ''' <summary>
    ''' Passed to the StreamWriter in CreateConfig as its append flag. While it is True, a write
    ''' adds to the file. CreateConfig sets it False, so each later write replaces the whole file.
    ''' </summary>
    Dim setnotexist As Boolean = True
    Private Sub btnMandantHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMandantHinzu.Click
        'Neuen Mandanten anlegen, Textbox wieder leeren
        txtMandant.Text = ""            'Mandanten Name
        txtServer.Text = ""
        txtPort.Text = ""
        txtBenutzer.Text = ""
        txtPasswort.Text = ""
        txtDatenbank.Text = ""
        ' Only the version is preset for a new client. The row itself is added by Speichern, not
        ' here.
        txtDBVersion.Text = dbversion   'soll unauffällig im Hintergrund in txt laufen

    End Sub

    Private Sub Admin_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The file sits one level above the all-users application data folder. When it is missing,
        ' an empty grid and an empty settings list are written first, so the reader below finds an
        ' existing file.
        If Not My.Computer.FileSystem.FileExists(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\setconf.txt") Then
            setnotexist = True
            CreateConfig()
        Else
            setnotexist = False
        End If
        'Übernahme der Datenbankeinstellungen aus Datenbankdatei
        Dim werte As String
        Leser = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\setconf.txt")
        Dim counter As Integer = 0
        ' ReadLine returns Nothing once the stream ends. A file with fewer than five lines
        ' therefore still leaves exactly five entries, some of them Nothing.
        Do
            Anwendungseinstellungen.Add(Leser.ReadLine())      'setconf speichern
            counter += 1
        Loop Until counter >= 5

        'Config in DataGridView schreiben
        Do Until Leser.EndOfStream()
            werte = Leser.ReadLine
            ' Each remaining line becomes one grid row. Felder returns the fields in the order
            ' CreateConfig writes them, and Rows.Add fills the columns by position.
            Me.DataGridView1.Rows.Add(Felder(werte))
        Loop
        Leser.Close()

    End Sub
   
    Sub CreateConfig() 'schreibt Anwendungseinstellungen und Serverdaten in die setconf.txt
        Dim Schreiber As New StreamWriter(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\..\setconf.txt", setnotexist)

        'Anwendungseinstellungen schreiben
        For Each Einstellung As String In Anwendungseinstellungen
            Schreiber.WriteLine(Einstellung)
        Next

        'Serverdaten aus DGV exportieren
        Dim Buffer As String
        For Each dgvZeile As DataGridViewRow In Me.DataGridView1.Rows
            ' The eight cells are written in the grid's column order, joined by ";". Load and
            ' Speichern add rows by position, so this order must match the column order.
            ' Convert.ToString in Feld turns an empty cell or an unselected DBTyp into "".
            Buffer = Feld(dgvZeile.Cells("Mandant").Value) & ";" & Feld(dgvZeile.Cells("Server").Value) & ";" & Feld(dgvZeile.Cells("Port").Value) & ";" & Feld(dgvZeile.Cells("Benutzer").Value) & ";" & Feld(dgvZeile.Cells("Passwort").Value) & ";" & Feld(dgvZeile.Cells("Datenbank").Value) & ";" & _
                    Feld(dgvZeile.Cells("DBTyp").Value) & ";" & Feld(dgvZeile.Cells("Datenbankversion").Value)
            Schreiber.WriteLine(Buffer)
        Next
        Schreiber.Close()
        ' The next call overwrites the file instead of appending to it.
        setnotexist = False
    End Sub

    ''' <summary>
    ''' Ein Wert für setconf.txt: in Anführungszeichen, deren eigene verdoppelt, wenn er ";" enthält
    ''' oder mit einem Anführungszeichen beginnt, sonst wie er ist.
    ''' </summary>
    Private Function Feld(ByVal Wert As Object) As String
        Dim Inhalt As String = Convert.ToString(Wert)
        ' For example, a;b becomes "a;b", and a value starting with a quote gets its quotes
        ' doubled inside a quoted field. A value such as x"y has no ";" and no leading quote, so
        ' it is written as it is.
        If Inhalt.Contains(";") OrElse Inhalt.StartsWith("""") Then Return """" & Inhalt.Replace("""", """""") & """"
        Return Inhalt
    End Function

    ''' <summary>
    ''' Die Werte einer Mandantenzeile aus setconf.txt, wie Feld sie schreibt.
    ''' </summary>
    Private Function Felder(ByVal Zeile As String) As String()
        ' TextFieldParser treats quoted fields as enclosed by default, which undoes Feld:
        ' "a;b";srv gives a;b and srv. Turning trimming off keeps leading and trailing spaces in
        ' names and passwords.
        Dim Parser As New FileIO.TextFieldParser(New StringReader(Zeile)) With {.TrimWhiteSpace = False}
        Parser.SetDelimiters(";")
        ' ReadFields gives Nothing for an empty line. That case becomes a row with one empty first
        ' cell, so Rows.Add still gets an array.
        Return If(Parser.ReadFields(), {""})
    End Function

    Private Sub Admin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Load has already set setnotexist to False by this point, so closing rewrites setconf.txt
        ' completely from the five stored settings lines and the current grid.
        CreateConfig()
        MsgBox("Konfiguration in Config-Datei geschrieben")
    End Sub

    Private Sub Speichern(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        ' The checks run in a fixed order, and only the first missing value is reported. Datenbank
        ' is optional.
        If txtMandant.Text = "" Then
            MsgBox("Bitte geben Sie den MandantenNamen an!")
        ElseIf txtServer.Text = "" Then
            MsgBox("Bitte geben Sie die Serveradresse an!")
        ElseIf txtBenutzer.Text = "" Then
            MsgBox("Bitte geben Sie den Datenbankbenutzer an!")
        ElseIf txtPasswort.Text = "" Then
            MsgBox("Bitte geben Sie das Datenbankpasswort für den angegebenen Benutzer an!")
        ElseIf txtPort.Text = "" Then
            MsgBox("Bitte geben Sie den Port für die Datenverbindung an")
        Else
            ' The arguments follow the grid's column order. The same order is used in CreateConfig
            ' and when Load adds rows.
            Me.DataGridView1.Rows.Add(Me.txtMandant.Text, Me.txtServer.Text, Me.txtPort.Text, Me.txtBenutzer.Text, Me.txtPasswort.Text, Me.txtDatenbank.Text, Me.ComboBox1.SelectedItem, Me.txtDBVersion.Text)
        End If
    End Sub

    Private Sub btnMandantEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMandantEdit.Click
        'Markierten Mandant editieren
        If IsNothing(DataGridView1.CurrentCell) Then
            MsgBox("Bitte wählen Sie zuerst den Mandanten aus, der geändert werden soll.")
        Else
            If txtMandant.Text = "" Then
                MsgBox("Bitte geben Sie den MandantenNamen an!")
            ElseIf txtServer.Text = "" Then
                MsgBox("Bitte geben Sie die Serveradresse an!")
            ElseIf txtBenutzer.Text = "" Then
                MsgBox("Bitte geben Sie den Datenbankbenutzer an!")
            ElseIf txtPasswort.Text = "" Then
                MsgBox("Bitte geben Sie das Datenbankpasswort für den angegebenen Benutzer an!")
            ElseIf txtPort.Text = "" Then
                MsgBox("Bitte geben Sie den Port für die Datenverbindung an")
            Else
                ' The current row is changed in place, cell by cell, with the same required fields
                ' as Speichern. No new row is added.
                DataGridView1.CurrentRow.Cells("Mandant").Value = txtMandant.Text
                DataGridView1.CurrentRow.Cells("Server").Value = txtServer.Text
                DataGridView1.CurrentRow.Cells("Port").Value = txtPort.Text
                DataGridView1.CurrentRow.Cells("Benutzer").Value = txtBenutzer.Text
                DataGridView1.CurrentRow.Cells("Passwort").Value = txtPasswort.Text
                DataGridView1.CurrentRow.Cells("Datenbank").Value = txtDatenbank.Text
                DataGridView1.CurrentRow.Cells("DBTyp").Value = ComboBox1.SelectedItem
                DataGridView1.CurrentRow.Cells("Datenbankversion").Value = txtDBVersion.Text
            End If
        End If
    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        If IsNothing(DataGridView1.CurrentCell) Then
            ' CurrentCell becomes Nothing, for example when the grid loses its last row. The row
            ' is not read in that case.
            Exit Sub
        End If
        ' Selecting a row loads its values into the edit boxes, which btnMandantEdit then writes
        ' back to the same row.
        txtMandant.Text = DataGridView1.CurrentRow.Cells("Mandant").Value
        txtServer.Text = DataGridView1.CurrentRow.Cells("Server").Value
        txtPort.Text = DataGridView1.CurrentRow.Cells("Port").Value
        txtBenutzer.Text = DataGridView1.CurrentRow.Cells("Benutzer").Value
        txtPasswort.Text = DataGridView1.CurrentRow.Cells("Passwort").Value
        txtDatenbank.Text = DataGridView1.CurrentRow.Cells("Datenbank").Value
        ComboBox1.SelectedItem = DataGridView1.CurrentRow.Cells("DBTyp").Value
        txtDBVersion.Text = DataGridView1.CurrentRow.Cells("Datenbankversion").Value
    End Sub

    Private Sub delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delete.Click
        If IsNothing(DataGridView1.CurrentCell) Then
            MsgBox("Bitte wählen Sie zuerst den Mandanten aus, der gelöscht werden soll.")
        Else
            Dim antwort As MsgBoxResult = MsgBox("Sind Sie sicher, daß Sie diesen Mandanten löschen möchten?", MsgBoxStyle.YesNo, "Mandant löschen")
            If antwort = MsgBoxResult.Yes Then
                ' Removing the row moves the current cell, which refills the boxes through
                ' CurrentCellChanged.
                DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
            Else
                txtMandant.Text = ""            'Mandanten Name
                txtServer.Text = ""
                txtPort.Text = ""
                txtBenutzer.Text = ""
                txtPasswort.Text = ""
                txtDatenbank.Text = ""
                ' Unlike btnMandantHinzu, this leaves the version box empty instead of setting it
                ' to dbversion.
                txtDBVersion.Text = ""
            End If

        End If
    End Sub

End Class
