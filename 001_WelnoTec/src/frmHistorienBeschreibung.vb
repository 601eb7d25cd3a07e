''' <summary>
''' Shows one history entry's date, title and description in a dialog. It lets the user save the
''' edited title and description back to ObjektHistorie. It can also open a FastReport designer
''' filled with the entry, its object and its customer. The custom ShowDialog must run first,
''' because it stores the entry id in HisId, which the save and print handlers both use.
''' </summary>
Public Class frmHistorienBeschreibung
    Dim HisId As Long = 0
    Private Sub FensterSchliessen(sender As Object, e As EventArgs) Handles btnSchliessen.Click
        HisId = 0
        Me.Close()
    End Sub
    Overloads Sub ShowDialog(Datum As String, Titel As String, Beschreibung As String, HistorieId As Long)
        Me.lblDatumWert.Text = Datum
        Me.txtTitelWert.Text = Titel
        Me.txtBeschreibungWert.Text = Beschreibung
        HisId = HistorieId
        ' When CheckLock returns False for this entry, the method returns without opening the
        ' form.
        If CheckLock("ObjektHistorie", HisId) = False Then Return
        MyBase.ShowDialog()
    End Sub
    Private Overloads Sub Show()
    End Sub

    Private Sub btnHistorieSpeichern_Click(sender As Object, e As EventArgs) Handles btnHistorieSpeichern.Click
        ' Single quotes are removed from both texts before the update, and the update is keyed on
        ' ObjektHistorie_Id = HisId.
        frmTdCRM.SqlHelfer.UpdateTabelle("ObjektHistorie", New Dictionary(Of String, Object) From {
                                         {"ObjektHistorie_Id", HisId}
                                         }, New Dictionary(Of String, Object) From {
                                         {"ObjektHistorieBeschreibung", txtBeschreibungWert.Text.Replace("'", "")},
                                         {"ObjektHistorieTitel", txtTitelWert.Text.Replace("'", "")}
                                         })
    End Sub

    Private Sub druckeHistorienEintrag(sender As Object, e As EventArgs) Handles btnDruck.Click
        Dim rep As New FastReport.Report()
        rep.Load("HistorienEintrag.frx")

        Dim ds = GeneriereCRMDatenModell()

        ' The lookups chain: the history row gives Objekt_Id, and the object row gives Kunde_Id;
        ' Rows.Add then fills each table's columns by position from the row values.
        Dim HistItem = frmTdCRM.SqlHelfer.FindBy("ObjektHistorie", "ObjektHistorie_Id", HisId.ToString, "*")
        Dim ObjItem = frmTdCRM.SqlHelfer.FindBy("Objekt", "Objekt_Id", HistItem("Objekt_Id"), "*")
        Dim Kunde = frmTdCRM.SqlHelfer.FindBy("Kunde", "Kunde_Id", ObjItem("Kunde_Id"), "*")

        ds.Tables("Kunde").Rows.Add(Linq.Enumerable.ToArray(Kunde.Values))
        ds.Tables("Objekt").Rows.Add(Linq.Enumerable.ToArray(ObjItem.Values))
        ds.Tables("ObjektHistorie").Rows.Add(Linq.Enumerable.ToArray(HistItem.Values))

        rep.RegisterData(ds)
        rep.Design()
    End Sub
End Class
