''' <summary>
''' Dialog that either creates a hardware object for a customer or edits an existing one, storing
''' the name in the Objekt table and each tagged text box as a title/value row in ObjektInfo.
''' Callers must go through the ShowDialog overload, which checks the record and sets KundenId and
''' EditierModus before the Load handler reads them. In edit mode, Load fills the boxes from the
''' database; the save button writes them back and closes the form. A text box's Tag is the info
''' title that links it to its ObjektInfo row.
''' </summary>
Public Class HardwareHinzufuegen
    ''' <summary>
    ''' Holds the customer id when adding, but the Objekt_Id when editing, because ShowDialog stores
    ''' whichever id it was given.
    ''' </summary>
    Dim KundenId As Long = 0
    Dim EditierModus As Boolean = False

    Private Sub btnKDspeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnKDspeichern.Click

        Dim ObjektId As Long
        Dim rw As Long
        Dim Felder As Dictionary(Of String, Object)
        Dim aln As ArrayList

        ' Collected once and used for both modes below; TextBox1 is among them as well.
        aln = AllgemeinFunktionen.AlleObjekteVomTyp("TextBox", Me)

        If Not EditierModus Then

            Felder = New Dictionary(Of String, Object)
            Felder.Add("ObjektName", TextBox1.Text)
            Felder.Add("Kunde_Id", KundenId)
            ' The code treats a returned 0 as a failed insert and aborts before any info rows are
            ' written.
            ObjektId = frmTdCRM.SqlHelfer.InsertRow("Objekt", Felder)
            If ObjektId = 0 Then
                MsgBox("Fehler beim einfügen der Hardware")
                Exit Sub
            End If

        Else

            Felder = New Dictionary(Of String, Object)
            Felder.Add("ObjektName", TextBox1.Text)
            frmTdCRM.SqlHelfer.UpdateRow("Objekt", KundenId, Felder)
            ' In edit mode the stored id already is the object id, so the info rows below use it
            ' directly.
            ObjektId = KundenId

        End If


        For Each obj As TextBox In aln

            If Not EditierModus Then

                ' Boxes without a Tag have no info title, so no ObjektInfo row is created for
                ' them.
                If String.IsNullOrWhiteSpace(obj.Tag) Then Continue For
                Felder = New Dictionary(Of String, Object)
                Felder.Add("Objekt_Id", ObjektId)
                Felder.Add("ObjektInfoTitel", obj.Tag)
                Felder.Add("ObjektInfoWert", obj.Text)
                rw = frmTdCRM.SqlHelfer.InsertRow("ObjektInfo", Felder)
                If rw = 0 Then
                    MsgBox("Fehler beim einfügen der Infos für die Hardware")
                    Exit Sub
                End If

            Else

                ' The row to change is picked by object id plus the box's Tag as title, not by a
                ' row id.
                Dim WhereTest As New Dictionary(Of String, Object)
                WhereTest.Add("Objekt_Id", ObjektId)
                WhereTest.Add("ObjektInfoTitel", obj.Tag)

                Dim UpdateItems As New Dictionary(Of String, Object)
                UpdateItems.Add("ObjektInfoWert", obj.Text)


                frmTdCRM.SqlHelfer.UpdateTabelle("ObjektInfo", WhereTest, UpdateItems)

            End If
        Next


        Me.Close()

    End Sub
    ''' <summary>
    ''' Validates the id before opening, and in edit mode also requires CheckLock to succeed; on any
    ''' failure the form is never shown.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal KundeId As Long, Optional ByVal EditierModus As Boolean = False)

        If EditierModus = True Then
            Dim RsObjekt = frmTdCRM.SqlHelfer.FindBy("Objekt", "Objekt_Id", KundeId, "*")

            If IsNothing(RsObjekt) Then
                MsgBox("Es wurde keine gültiger Hardware ausgewählt.")
                Exit Sub
            End If

            If (Not AllgemeinFunktionen.CheckLock("Objekt", KundeId)) Then
                Exit Sub
            End If

        Else
            Dim RsKunde = frmTdCRM.SqlHelfer.FindBy("Kunde", "Kunde_Id", KundeId, "*")

            If IsNothing(RsKunde) Then
                MsgBox("Es wurde kein gültiger Kunde ausgewählt.")
                Exit Sub
            End If

        End If

        ' Set before MyBase.ShowDialog because the Load handler runs during that call and reads
        ' both fields.
        Me.KundenId = KundeId
        Me.EditierModus = EditierModus
        MyBase.ShowDialog()

    End Sub

    ''' <summary>
    ''' Hidden as private so outside code cannot open the form without the checks above.
    ''' </summary>
    Private Overloads Sub Show()

    End Sub

    Private Sub HardwareHinzufuegen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim Rs As Dictionary(Of String, Object)

        ' The dialog is opened again and again: nothing of the last record stays.
        AllgemeinFunktionen.clearInput(Me)
        If EditierModus Then


            Rs = frmTdCRM.SqlHelfer.FindBy("Objekt", "Objekt_Id", KundenId, "*")
            If IsNothing(Rs) Then
                MsgBox("Fehler beim auffinden der angegebenen Hardware")
                Me.Close()
                Exit Sub
            End If
            TextBox1.Text = Rs("ObjektName")

            Dim rsKdInfos As ArrayList = frmTdCRM.SqlHelfer.GetAllBy("ObjektInfo", "Objekt_Id", KundenId, True, "*")
            Dim alnTextboxen As ArrayList = AllgemeinFunktionen.AlleObjekteVomTyp("TextBox", Me)
            For Each Tb As TextBox In alnTextboxen

                For Each dic As Dictionary(Of String, Object) In rsKdInfos

                    ' Each box is compared against every info row, so if several rows share a
                    ' title, the last one wins.
                    If dic("ObjektInfoTitel") = Tb.Tag Then Tb.Text = dic("ObjektInfoWert").ToString

                Next


            Next

        End If
    End Sub


End Class
