Public Class KundenHinzufuegen
    Dim KundenId As Long = 0
    Dim EditierModus As Boolean = False

    Private Sub btnKDspeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnKDspeichern.Click

        Dim Felder As Dictionary(Of String, Object)
        Dim aln As ArrayList

        aln = AllgemeinFunktionen.AlleObjekteVomTyp("TextBox", Me)

        Felder = New Dictionary(Of String, Object)
        Felder.Add("Name", TextBox1.Text)
        If Not EditierModus Then
            KundenId = frmTdCRM.SqlHelfer.InsertRow("Kunde", Felder)
            If KundenId = 0 Then
                MsgBox("Fehler beim einfügen des Kunden")
                Exit Sub
            End If
        Else
            frmTdCRM.SqlHelfer.UpdateRow("Kunde", KundenId, Felder)
        End If

        For Each obj As TextBox In aln

            ' Only text boxes with a Tag are KundenInfo rows; TextBox1 is the Kunde's Name.
            If String.IsNullOrWhiteSpace(obj.Tag) Then Continue For

            If Not EditierModus Then
                Felder = New Dictionary(Of String, Object)
                Felder.Add("Kunde_Id", KundenId)
                Felder.Add("KundenInfoTitel", obj.Tag)
                Felder.Add("KundenInfoWert", obj.Text)
                If frmTdCRM.SqlHelfer.InsertRow("KundenInfo", Felder) = 0 Then
                    MsgBox("Fehler beim einfügen der Infos für den Kunden")
                    Exit Sub
                End If
            Else
                frmTdCRM.SqlHelfer.UpdateTabelle("KundenInfo", New Dictionary(Of String, Object) From {{"Kunde_Id", KundenId}, {"KundenInfoTitel", obj.Tag}},
                                                 New Dictionary(Of String, Object) From {{"KundenInfoWert", obj.Text}})
            End If
        Next

        Me.Close()

    End Sub

    Public Overloads Sub ShowDialog(ByVal Kunde_Id As Long, ByVal EditierModus As Boolean)

        If EditierModus Then
            If IsNothing(frmTdCRM.SqlHelfer.FindBy("Kunde", "Kunde_Id", Kunde_Id, "*")) Then
                MsgBox("Es wurde kein gültiger Kunde ausgewählt.")
                Exit Sub
            End If

            If Not AllgemeinFunktionen.CheckLock("Kunde", Kunde_Id) Then
                Exit Sub
            End If
        End If

        ' Load reads both fields.
        Me.KundenId = Kunde_Id
        Me.EditierModus = EditierModus
        MyBase.ShowDialog()

    End Sub

    Private Overloads Sub Show()

    End Sub

    Private Sub KundenHinzufuegen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        AllgemeinFunktionen.clearInput(Me)
        If Not EditierModus Then Exit Sub

        Dim Rs As Dictionary(Of String, Object) = frmTdCRM.SqlHelfer.FindBy("Kunde", "Kunde_Id", KundenId, "*")
        If IsNothing(Rs) Then
            MsgBox("Fehler beim auffinden des angegebenen Kunden")
            Me.Close()
            Exit Sub
        End If
        TextBox1.Text = Rs("Name").ToString

        For Each dic As Dictionary(Of String, Object) In frmTdCRM.SqlHelfer.GetAllBy("KundenInfo", "Kunde_Id", KundenId, True, "*")
            For Each Tb As TextBox In AllgemeinFunktionen.AlleObjekteVomTyp("TextBox", Me)
                If dic("KundenInfoTitel") = Tb.Tag Then Tb.Text = dic("KundenInfoWert").ToString
            Next
        Next

    End Sub

End Class
