''' <summary>
''' Dialog that adds one history entry for an object: ShowDialog stores the object id and resets the
''' inputs, and saving inserts a row into ObjektHistorie with single quotes stripped from the title
''' and description.
''' </summary>
Public Class frmHistorieHinzu
    Dim ObjektId As Int64 = Nothing

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The date is written as a culture-dependent short date string, not as a Date value.
        Dim ins = frmTdCRM.SqlHelfer.InsertRow("ObjektHistorie", New Dictionary(Of String, Object) From {{"Objekt_Id", ObjektId}, {"ObjektHistorieTitel", txtTitel.Text.Replace("'", "")}, {"ObjektHistorieBeschreibung", txtBeschreibung.Text.Replace("'", "")}, {"ObjektHistorieDatum", dtpHistorieDatum.Value.ToShortDateString}})
        If ins = Nothing Then
            MsgBox("Fehler beim Speichern") : Me.Close()

        End If
        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        txtBeschreibung.Text = "" : txtTitel.Text = "" : Me.Close()
    End Sub

    ''' <summary>
    ''' Call this overload rather than the parameterless ShowDialog, because otherwise ObjektId
    ''' stays 0.
    ''' </summary>
    Public Sub ShowDialog(ObjektId As Int64)
        Me.ObjektId = ObjektId
        txtBeschreibung.Text = "" : txtTitel.Text = ""
        dtpHistorieDatum.Value = Date.Now
        MyBase.ShowDialog()
    End Sub


    Private Sub Show()

    End Sub
End Class
