' Shows customers, the objects of the chosen customer, and each object's info and history, and
' builds printable reports from the same tables. Selecting a customer clears the detail panels,
' fills in its info and reloads its objects. Selecting an object fills in its info and history. A
' WM_COPYDATA message carrying search text opens a new window, whose Load turns that text into a
' KundenInfo query and selects the customer with the most matching rows. The add and edit dialogs
' reload their list when they close, through handlers attached at the end of Load.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Public Class frmTdCRM

    ''' <summary>
    ''' Handles WM_COPYDATA itself and returns before the base procedure; every other message goes
    ''' on to MyBase.WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case frmLogin.WM_COPYDATA
                Dim CDS As New COPYDATASTRUCT
                ' A new window object is created for every WM_COPYDATA message, but it is shown
                ' only when the data is not empty.
                Dim neuesFenster As New frmTdCRM
                Dim Argumente As String

                ' LParam points to a COPYDATASTRUCT whose lpData holds cbData bytes of ANSI text,
                ' such as "nummer=0301234|ort=Musterstadt".
                CDS = Marshal.PtrToStructure(m.LParam, CDS.GetType)

                If CDS.cbData > 0 Then

                    ' cbData counts the sender's closing null character, which is no part of the text.
                    Argumente = Marshal.PtrToStringAnsi(CDS.lpData, CDS.cbData).TrimEnd(vbNullChar)
                    ' The text has to be queued before Show, because Show raises Load, which reads
                    ' and consumes the first queue entry.
                    neuesFenster.MessageQueue.Add(Argumente)
                    neuesFenster.Show()
                End If

                ' The base window procedure would set the result back to 0.
                m.Result = 1
                Return

        End Select

        MyBase.WndProc(m)
    End Sub

    Public Sub ShowCustomer(ByVal Argumente As String)
        MsgBox(Argumente)
    End Sub

    ''' <summary>
    ''' Built in Load from the connection settings. The data methods below use it, so they rely on
    ''' Load having run first.
    ''' </summary>
    Public SqlHelfer As SqlHelper
    Public LockIds As New Dictionary(Of String, Long) From {
        {"Kunde", 0},
        {"Objekt", 0},
        {"ObjektHistorie", 0}
    } 'KundeId, ObjektId, ObjektHistorieId
    ''' <summary>
    ''' Holds search strings that WndProc hands over before the window is shown. Load handles only
    ''' the first entry and then removes it.
    ''' </summary>
    Public MessageQueue As New List(Of String)

    Private Sub frmTdCRM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only the main window's close removes this user's LOG rows (login and locks) and ends the
        ' program; a caller window, or one that Load closes after a failed lookup, just closes.
        If Me IsNot My.Forms.frmTdCRM Then Return
        SqlHelfer.DeleteRow("LOG", "USER", My.Settings.userid)

        frmLogin.Close()

    End Sub

    ''' <summary>
    ''' Also receives keys pressed in child controls, because Load sets KeyPreview. e.Modifiers must
    ''' equal a case exactly, so Ctrl+Shift+Z matches none of the Control shortcuts.
    ''' </summary>
    Private Sub frmTdCRM_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case (e.Modifiers)
            Case Keys.Control
                Select Case (e.KeyCode)
                    ' Ctrl+Z opens the report designer with the selected customer's data.
                    Case (Keys.Z)
                        printdesigner()
                    ' Ctrl+B runs the same handler as the menu item for editing the selected
                    ' object.
                    Case (Keys.B)
                        AusgewähltenBearbeitenToolStripMenuItem1.PerformClick()
                End Select
            Case Keys.Shift
                Select Case (e.KeyCode)

                End Select
            Case Keys.Alt
                Select Case (e.KeyCode)

                End Select
            Case Keys.Shift Or Keys.Alt
                Select Case (e.KeyCode)

                End Select
            Case Keys.Control Or Keys.Alt
                Select Case (e.KeyCode)

                End Select
            Case Keys.Shift Or Keys.Alt
                Select Case (e.KeyCode)

                End Select
            Case Keys.Shift Or Keys.Control Or Keys.Alt
                Select Case (e.KeyCode)

                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the customer list from all Kunde rows, sorted by name, with Kunde_Id as the value
    ''' and Name as the text. It is also hooked to the customer dialog's FormClosing, so added or
    ''' edited customers appear.
    ''' </summary>
    Private Sub KundenLaden()
        cmbKunden.Clear()
        For Each k As Dictionary(Of String, Object) In SqlHelfer.GetAll("Kunde", "*", "Name Asc")
            cmbKunden.AddItem(k("Kunde_Id"), k("Name"))
        Next
    End Sub

    ''' <summary>
    ''' Refills the object list with the Objekt rows whose Kunde_Id is the selected customer. It
    ''' runs after a customer change and when the object dialog closes.
    ''' </summary>
    Private Sub HardwareLaden()

        Dim hardware As ArrayList = SqlHelfer.GetAllBy("Objekt", "Kunde_Id", cmbKunden.SelectedValue)
        cmbHardware.Clear()
        For Each h As Dictionary(Of String, Object) In hardware
            cmbHardware.AddItem(h("Objekt_Id"), h("ObjektName"))
        Next
    End Sub

    ''' <summary>
    ''' Clears the history panel and adds one row per ObjektHistorie entry of the selected object,
    ''' with the date as the title and the history title as a button.
    ''' </summary>
    Private Sub HistorieLaden()
        panObjektHistorie.Controls.Clear()
        Dim historie As ArrayList = SqlHelfer.GetAllBy("ObjektHistorie", "Objekt_Id", cmbHardware.SelectedValue)
        Dim HistorieInfoTitelLabel As FlowLayoutPanel

        For Each t As Dictionary(Of String, Object) In historie
            HistorieInfoTitelLabel = GeneriereTitelLabelPaar(t("ObjektHistorieDatum"), t("ObjektHistorieTitel"), panObjektHistorie.Width, True)
            ' These locals are declared inside the loop, so each lambda below captures its own
            ' row's values rather than the last row's.
            Dim historieDatum As String = t("ObjektHistorieDatum"), historieTitel As String = t("ObjektHistorieTitel"), historieBeschreibung As String = t("ObjektHistorieBeschreibung")
            Dim historieId As Long = t("ObjektHistorie_Id")
            ' Controls(1) is the button, because GeneriereTitelLabelPaar adds the title label
            ' first and the description second.
            AddHandler HistorieInfoTitelLabel.Controls(1).Click, Sub() frmHistorienBeschreibung.ShowDialog(historieDatum, historieTitel, historieBeschreibung, historieId)

            panObjektHistorie.Controls.Add(HistorieInfoTitelLabel)

        Next
    End Sub

    ''' <summary>
    ''' Appends the selected object's ObjektInfo rows without clearing the panel first;
    ''' ausgewaehlteHardwareGewechselt clears it before calling.
    ''' </summary>
    Private Sub ObjektInfoLaden()

        Dim ObjektInfo As ArrayList = SqlHelfer.GetAllBy("ObjektInfo", "Objekt_Id", cmbHardware.SelectedValue)
        Dim ObjektInfoTitelLabel As FlowLayoutPanel

        For Each T As Dictionary(Of String, Object) In ObjektInfo
            ObjektInfoTitelLabel = GeneriereTitelLabelPaar(T("ObjektInfoTitel").ToString, T("ObjektInfoWert").ToString, panObjektinfo.Width)
            ObjektInfoTitelLabel.Height = 24
            ObjektInfoTitelLabel.AutoSize = True
            ObjektInfoTitelLabel.Dock = DockStyle.Top
            panObjektinfo.Controls.Add(ObjektInfoTitelLabel)
        Next

    End Sub

    ''' <summary>
    ''' Connects to the database and loads the customers. For a window opened by WndProc, it also
    ''' searches KundenInfo with the queued text and selects the customer with the most matching
    ''' rows.
    ''' </summary>
    Private Sub frmTdCRM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The five settings are passed by position: server, port, user, password, database.
        SqlHelfer = New SqlHelper(New ArrayList From {My.Settings.Server, My.Settings.Port, My.Settings.DbUser, My.Settings.Passwd, My.Settings.Datab})

        Me.KeyPreview = True
        KundenLaden()

        If (MessageQueue.Count > 0) Then
            Dim preSelectCustomerFields As New Dictionary(Of String, String)
            Dim searchFrags As String()
            Dim frag As String()
            Dim query As String = "SELECT * FROM KundenInfo WHERE "
            Dim params As New Dictionary(Of String, Object)

            ' The text is split into key=value pairs on "|" and "=". A fragment without "=" makes
            ' frag(1) throw, and a repeated key makes Add throw.
            searchFrags = MessageQueue.First.Split("|")
            If (searchFrags.Length > 0) Then
                For Each fragment In searchFrags
                    frag = fragment.Split("=")
                    preSelectCustomerFields.Add(frag(0), frag(1))
                Next
            End If

            ' Each non-blank value adds one parenthesised clause ending in " OR ". Phone keys
            ' match the six phone and fax titles exactly, name keys match the two contact titles,
            ' and place keys match the address titles with LIKE '%value%'. "ausgehend" and unknown
            ' keys add nothing.
            For Each s As KeyValuePair(Of String, String) In preSelectCustomerFields
                Dim dbType As String
                If (String.IsNullOrWhiteSpace(s.Value)) Then Continue For

                dbType = s.Key
                If (dbType = "nummer") Then
                    ' Single quotes in the value are doubled so that the value stays within the
                    ' SQL string literal.
                    query += "((KundenInfoTitel = 'Telefon 1' OR KundenInfoTitel = 'Telefon 2' OR KundenInfoTitel = 'Mobil 1' OR KundenInfoTitel = 'Mobil 2' OR KundenInfoTitel = 'Fax 1' OR KundenInfoTitel = 'Fax 2') AND KundenInfoWert = '" & s.Value.Replace("'", "''") & "') OR "
                ElseIf (dbType = "nnummer") Then
                    query += "((KundenInfoTitel = 'Telefon 1' OR KundenInfoTitel = 'Telefon 2' OR KundenInfoTitel = 'Mobil 1' OR KundenInfoTitel = 'Mobil 2' OR KundenInfoTitel = 'Fax 1' OR KundenInfoTitel = 'Fax 2') AND KundenInfoWert = '" & s.Value.Replace("'", "''") & "') OR "
                ElseIf (dbType = "ausgehend") Then
                    Continue For
                ElseIf (dbType = "vorname") Then
                    query += "((KundenInfoTitel = 'Ansprechpartner 1' OR KundenInfoTitel = 'Ansprechpartner 2') AND KundenInfoWert LIKE '%" & s.Value.Replace("'", "''") & "%') OR "
                ElseIf (dbType = "nachname") Then
                    query += "((KundenInfoTitel = 'Ansprechpartner 1' OR KundenInfoTitel = 'Ansprechpartner 2') AND KundenInfoWert LIKE '%" & s.Value.Replace("'", "''") & "%') OR "
                ElseIf (dbType = "ort") Then
                    query += "(KundenInfoTitel = 'PLZ / Ort' AND KundenInfoWert LIKE '%" & s.Value.Replace("'", "''") & "%') OR "
                ElseIf (dbType = "plz") Then
                    query += "(KundenInfoTitel = 'PLZ / Ort' AND KundenInfoWert LIKE '%" & s.Value.Replace("'", "''") & "%') OR "
                ElseIf (dbType = "strasse") Then
                    query += "(KundenInfoTitel = 'Strasse' AND KundenInfoWert LIKE '%" & s.Value.Replace("'", "''") & "%') OR "
                End If


            Next

            ' Cuts off the three-character "OR " left by the last clause. For
            ' "nummer=0301234|ort=Musterstadt", the query ends "... LIKE '%Musterstadt%') " after
            ' the cut.
            If (query.EndsWith("OR ")) Then
                query = query.Substring(0, query.Length - 3)
            Else
                query &= "1 = 0" ' no clause: no customer matches
            End If

            Dim matchesr As SqlClient.SqlDataReader = SqlHelfer.ExecCustomQuery(query)

            ' Counts matching KundenInfo rows per Kunde_Id; a customer whose phone number and
            ' place both match gets 2.
            Dim customerWithMatches As New Dictionary(Of Integer, Integer)
            While matchesr.Read()
                If (customerWithMatches.ContainsKey(matchesr("Kunde_Id"))) Then
                    customerWithMatches(matchesr("Kunde_Id")) += 1
                Else
                    customerWithMatches.Add(matchesr("Kunde_Id"), 1)
                End If
            End While
            ' The reader is closed before CloseCon closes the helper's connection.
            matchesr.Close()
            SqlHelfer.CloseCon()

            Dim customerWithMaxMatches As Integer = 0
            Dim matchesForTopscorer As Integer = 0

            ' The strict ">" keeps the first customer met on a tie. For example, counts {7:2, 9:1,
            ' 12:2} select 7. A result of 0 means no row matched.
            For Each m As KeyValuePair(Of Integer, Integer) In customerWithMatches
                If (m.Value > matchesForTopscorer) Then
                    customerWithMaxMatches = m.Key
                    matchesForTopscorer = m.Value
                End If
            Next
            If (customerWithMaxMatches = 0) Then
                MsgBox("Kein Kundeneintrag gefunden.")
                ' Closed once Show is done: a form that closes inside its own Load makes Mono's
                ' Show throw.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If

            cmbKunden.SelectedIndex = customerWithMaxMatches
            MessageQueue.RemoveAt(0)

        End If

        ' VB's relaxed delegate conversion lets these parameterless subs handle FormClosing, so
        ' each list reloads when its dialog closes. The handlers are attached to the dialogs'
        ' default instances.
        AddHandler KundenHinzufuegen.FormClosing, AddressOf KundenLaden
        AddHandler HardwareHinzufuegen.FormClosing, AddressOf HardwareLaden
        AddHandler frmHistorienBeschreibung.FormClosing, AddressOf HistorieLaden
        AddHandler frmHistorieHinzu.FormClosing, AddressOf HistorieLaden
    End Sub

    ''' <summary>
    ''' Builds a top-docked row with a 100-pixel title label and a description that is a Label, or a
    ''' Button when BeschreibungAlsButton is set. With GesamtBreite 400, the description gets 400 -
    ''' 100 - 20 = 280 pixels as both its minimum and maximum width, so AutoSize can grow it only in
    ''' height, up to 5000.
    ''' </summary>
    Private Function GeneriereTitelLabelPaar(ByVal TitelText As String, ByVal BeschreibungsText As String, ByVal GesamtBreite As Integer, Optional ByVal BeschreibungAlsButton As Boolean = False)
        Dim TitelLabelPairContainer As New FlowLayoutPanel
        TitelLabelPairContainer.Height = 24
        TitelLabelPairContainer.AutoSize = True
        TitelLabelPairContainer.Dock = DockStyle.Top

        Dim Titel As New Label With
        {
            .Width = 100,
            .Name = "Titel",
            .Text = TitelText
        }

        ' Left untyped so it can hold either a Button or a Label; the property settings below are
        ' late-bound.
        Dim Beschreibung
        If (BeschreibungAlsButton) Then
            Beschreibung = New Button
        Else
            Beschreibung = New Label
        End If

        Beschreibung.AutoSize = True

        Dim resultierendeBreite = GesamtBreite - Titel.Width - 20
        Beschreibung.MinimumSize = New Size(resultierendeBreite, Beschreibung.Height)
        Beschreibung.MaximumSize = New Size(resultierendeBreite, 5000)

        Beschreibung.Text = BeschreibungsText

        ' The title must be added first, because HistorieLaden reads the description as
        ' Controls(1).
        TitelLabelPairContainer.Controls.Add(Titel)
        TitelLabelPairContainer.Controls.Add(Beschreibung)


        Return TitelLabelPairContainer
    End Function

    ''' <summary>
    ''' Clears all three panels so nothing of the previous customer remains. It then shows the new
    ''' customer's info rows and reloads that customer's objects.
    ''' </summary>
    Private Sub gewaehltenKundenGewechselt(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKunden.SelectedIndexChanged
        panKundeninfo.Controls.Clear()

        panObjektinfo.Controls.Clear()

        panObjektHistorie.Controls.Clear()

        Dim KundenInfo As ArrayList = SqlHelfer.GetAllBy("KundenInfo", "Kunde_Id", cmbKunden.SelectedValue)
        Dim InfoTitelLabel As FlowLayoutPanel

        For Each t As Dictionary(Of String, Object) In KundenInfo

            InfoTitelLabel = GeneriereTitelLabelPaar(t("KundenInfoTitel").ToString, t("KundenInfoWert").ToString, panKundeninfo.Width)
            panKundeninfo.Controls.Add(InfoTitelLabel)
        Next

        HardwareLaden()
    End Sub

    ''' <summary>
    ''' ObjektInfoLaden appends rows, so both object panels must be cleared before they are refilled
    ''' for the newly selected object.
    ''' </summary>
    Private Sub ausgewaehlteHardwareGewechselt(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHardware.SelectedIndexChanged

        panObjektinfo.Controls.Clear()
        panObjektHistorie.Controls.Clear()

        ObjektInfoLaden()
        HistorieLaden()

    End Sub

    Private Sub btnKundeHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HinzufügenToolStripMenuItem.Click
        ' The second argument selects edit mode. Adding passes False with 0 for a customer or the
        ' customer id for an object; editing passes True with the selected customer or object id.
        KundenHinzufuegen.ShowDialog(0, False)
    End Sub

    Private Sub btnHardwareHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HinzufügenToolStripMenuItem1.Click 'HardwareHinzufügen
        HardwareHinzufuegen.ShowDialog(cmbKunden.SelectedValue, False) 'KD_ID aus Kunden holen und HW hinzufügen
    End Sub

    Private Sub btnHardwareBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AusgewähltenBearbeitenToolStripMenuItem1.Click
        HardwareHinzufuegen.ShowDialog(cmbHardware.SelectedValue, True)
    End Sub

    Private Sub btnKundenBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AusgewähltenBearbeitenToolStripMenuItem.Click
        KundenHinzufuegen.ShowDialog(cmbKunden.SelectedValue, True)
    End Sub

    Private Sub btnHistorieHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistorieLogHinzufügenToolStripMenuItem.Click
        frmHistorieHinzu.ShowDialog(cmbHardware.SelectedValue)
    End Sub

    ''' <summary>
    ''' Builds a DataSet from the selected customer, its info rows, and each of its objects with
    ''' their info and history. It then previews the report loaded from CRM-Druck.frx in the working
    ''' directory. A SelectedValue of 0 means no customer is selected, and nothing happens.
    ''' </summary>
    Private Sub btnDruckKunde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KompletteKundendokumentationToolStripMenuItem.Click
        If cmbKunden.SelectedValue = 0 Then Exit Sub
        Dim report As New FastReport.Report
        Dim daten As DataSet
        report.Load("CRM-Druck.frx")

        daten = GeneriereCRMDatenModell()

        With SqlHelfer
            Dim kunde As Dictionary(Of String, Object) = .FindBy("Kunde", "Kunde_Id", cmbKunden.SelectedValue)

            ' Rows.Add takes the values by position, so each row dictionary's value order has to
            ' match the column order of its table.
            daten.Tables("Kunde").Rows.Add(kunde.Values.ToArray)

            For Each kundeninfo As Dictionary(Of String, Object) In .GetAllBy("KundenInfo", "Kunde_Id", kunde("Kunde_Id"))
                daten.Tables("KundenInfo").Rows.Add(kundeninfo.Values.ToArray())
            Next

            For Each objekt As Dictionary(Of String, Object) In .GetAllBy("Objekt", "Kunde_Id", kunde("Kunde_Id"))
                daten.Tables("Objekt").Rows.Add(objekt.Values.ToArray())
                For Each objektinfo As Dictionary(Of String, Object) In .GetAllBy("ObjektInfo", "Objekt_Id", objekt("Objekt_Id"))
                    daten.Tables("ObjektInfo").Rows.Add(objektinfo.Values.ToArray())
                Next
                For Each objekthistorie As Dictionary(Of String, Object) In .GetAllBy("ObjektHistorie", "Objekt_Id", objekt("Objekt_Id"))
                    daten.Tables("ObjektHistorie").Rows.Add(objekthistorie.Values.ToArray())
                Next
            Next

        End With
        report.RegisterData(daten)
        report.Show()

    End Sub
    ''' <summary>
    ''' Works like the customer report but is limited to the selected object and its info rows, and
    ''' uses the HardwareDruck.frx template.
    ''' </summary>
    Private Sub btnDruckObjekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjektinformationToolStripMenuItem.Click
        If cmbKunden.SelectedValue = 0 Or cmbHardware.SelectedValue = 0 Then
            MsgBox("Bitte Kunden auswählen")
            Exit Sub
        End If
        Dim report As New FastReport.Report
        Dim daten As DataSet
        report.Load("HardwareDruck.frx")

        daten = GeneriereCRMDatenModell()

        With SqlHelfer
            Dim kunde As Dictionary(Of String, Object) = .FindBy("Kunde", "Kunde_Id", cmbKunden.SelectedValue)

            daten.Tables("Kunde").Rows.Add(kunde.Values.ToArray)

            ' The extra dictionary passes the selected Objekt_Id to GetAllBy alongside the
            ' customer filter.
            For Each objekt As Dictionary(Of String, Object) In .GetAllBy("Objekt", "Kunde_Id", kunde("Kunde_Id"), True, , , New Dictionary(Of String, Object) From {{"Objekt_Id", cmbHardware.SelectedValue}})

                daten.Tables("Objekt").Rows.Add(objekt.Values.ToArray())
                For Each objektinfo As Dictionary(Of String, Object) In .GetAllBy("ObjektInfo", "Objekt_Id", objekt("Objekt_Id"))
                    daten.Tables("ObjektInfo").Rows.Add(objektinfo.Values.ToArray())
                Next
            Next

        End With
        report.RegisterData(daten)
        report.Show()
    End Sub

    ''' <summary>
    ''' Asks for a date range first, then builds the report data for the selected object with only
    ''' the history rows dated inside that range.
    ''' </summary>
    Private Sub btnDruckObjektMitHistorie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjektinformationInklHistorieToolStripMenuItem.Click
        If cmbKunden.SelectedValue = 0 Or cmbHardware.SelectedValue = 0 Then
            Exit Sub
        End If
        Dim started As DateTime
        Dim finished As DateTime
        Dim report As FastReport.Report
        Dim daten As DataSet

        ' Reads both pickers and closes the dialog when OK is clicked. If the dialog closes any
        ' other way, started and finished keep the default DateTime value.
        Dim uebernehmen As EventHandler = Sub()
                                              started = My.Forms.frmHistorienzeitspannenWahl.DateTimePicker1.Value
                                              finished = My.Forms.frmHistorienzeitspannenWahl.DateTimePicker2.Value
                                              My.Forms.frmHistorienzeitspannenWahl.Close()
                                          End Sub
        ' The handler is attached before ShowDialog and removed after it, so repeated clicks do
        ' not leave several handlers on the shared dialog instance.
        AddHandler My.Forms.frmHistorienzeitspannenWahl.btnOK.Click, uebernehmen
        frmHistorienzeitspannenWahl.ShowDialog()
        RemoveHandler My.Forms.frmHistorienzeitspannenWahl.btnOK.Click, uebernehmen
        report = New FastReport.Report
        report.Load("CRM-Druck.frx")

        daten = GeneriereCRMDatenModell()

        With SqlHelfer
            Dim kunde As Dictionary(Of String, Object) = .FindBy("Kunde", "Kunde_Id", cmbKunden.SelectedValue)
            daten.Tables("Kunde").Rows.Add(kunde.Values.ToArray)

            For Each objekt As Dictionary(Of String, Object) In .GetAllBy("Objekt", "Kunde_Id", kunde("Kunde_Id"), True, , , New Dictionary(Of String, Object) From {{"Objekt_Id", cmbHardware.SelectedValue}})
                daten.Tables("Objekt").Rows.Add(objekt.Values.ToArray())
                For Each objektinfo As Dictionary(Of String, Object) In .GetAllBy("ObjektInfo", "Objekt_Id", objekt("Objekt_Id"))
                    daten.Tables("ObjektInfo").Rows.Add(objektinfo.Values.ToArray())
                Next
                Dim dr As SqlClient.SqlDataReader
                Dim objektHistorieZeiten As New ArrayList
                ' BETWEEN includes both end dates; the dates are written as short-date strings and
                ' converted to date on the server.
                dr = SqlHelfer.ExecCustomQuery("select" & vbCrLf & "   *" & vbCrLf & "from" & vbCrLf & "   ObjektHistorie" & vbCrLf & "where" & vbCrLf & "   Objekt_Id = " & objekt("Objekt_Id") & " and " & vbCrLf & "   ObjektHistorieDatum between " & vbCrLf & "       Convert(date,'" & started.ToShortDateString & "') and" & vbCrLf & "       Convert(date,'" & finished.ToShortDateString & "')")
                If Not IsNothing(dr) Then
                    While dr.Read()
                        ' The array has FieldCount slots, one per column, which GetValues fills in
                        ' column order.
                        Dim rowValues((dr.FieldCount - 1)) As Object
                        dr.GetValues(rowValues)
                        objektHistorieZeiten.Add(rowValues)
                    End While
                    dr.Close()
                End If
                ' All rows are copied out before the connection is closed and only then added to
                ' the table.
                SqlHelfer.CloseCon()

                For Each row As Object() In objektHistorieZeiten
                    daten.Tables("ObjektHistorie").Rows.Add(row)
                Next

            Next
        End With

        report.RegisterData(daten)
        report.Show()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Collects the same data as the full customer report but opens it in the report designer
    ''' instead of a preview. It is reached with Ctrl+Z.
    ''' </summary>
    Private Sub printdesigner()
        If cmbKunden.SelectedValue = 0 Then Exit Sub
        Dim report As New FastReport.Report
        Dim daten As DataSet
        report.Load("CRM-Druck.frx")

        daten = GeneriereCRMDatenModell()

        With SqlHelfer
            Dim kunde As Dictionary(Of String, Object) = .FindBy("Kunde", "Kunde_Id", cmbKunden.SelectedValue)
            daten.Tables("Kunde").Rows.Add(kunde.Values.ToArray)

            For Each kundeninfo As Dictionary(Of String, Object) In .GetAllBy("KundenInfo", "Kunde_Id", kunde("Kunde_Id"))
                daten.Tables("KundenInfo").Rows.Add(kundeninfo.Values.ToArray())
            Next

            For Each objekt As Dictionary(Of String, Object) In .GetAllBy("Objekt", "Kunde_Id", kunde("Kunde_Id"))
                daten.Tables("Objekt").Rows.Add(objekt.Values.ToArray())
                For Each objektinfo As Dictionary(Of String, Object) In .GetAllBy("ObjektInfo", "Objekt_Id", objekt("Objekt_Id"))
                    daten.Tables("ObjektInfo").Rows.Add(objektinfo.Values.ToArray())
                Next
                For Each objekthistorie As Dictionary(Of String, Object) In .GetAllBy("ObjektHistorie", "Objekt_Id", objekt("Objekt_Id"))
                    daten.Tables("ObjektHistorie").Rows.Add(objekthistorie.Values.ToArray())
                Next
            Next

        End With
        report.RegisterData(daten)
        report.Design()
    End Sub

    Private Sub BenutzerToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BenutzerToolStripMenuItem1.Click
        ' Opened with Show rather than ShowDialog, so it does not block this window.
        Mitarbeiter.Show()
    End Sub

    ''' <summary>
    ''' Makes the same call as the customer Hinzufügen menu item.
    ''' </summary>
    Private Sub btnKDhinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKDhinzufügen.Click
        KundenHinzufuegen.ShowDialog(0, False)
    End Sub

    Private Sub btnHardHinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHardHinzufügen.Click
        HardwareHinzufuegen.ShowDialog(cmbKunden.SelectedValue, False) 'KD_ID aus Kunden holen und HW hinzufügen
    End Sub

    Private Sub btnHistorieHinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistorieHinzufügen.Click
        frmHistorieHinzu.ShowDialog(cmbHardware.SelectedValue)
    End Sub

    Private Sub SupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click
        Dim URL As String
        URL = "http://www.vendor.example/support/"
        ' Process.Start with a web address passes it to the system's default handler.
        System.Diagnostics.Process.Start(URL)
    End Sub

    Private Sub FernwartungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FernwartungToolStripMenuItem.Click
        ' Starts the executable in the program's folder directly, without the shell; if the file
        ' is missing, Start throws.
        Dim pro As New Process()
        pro.StartInfo.FileName = Application.StartupPath + "/teamviewer.exe"
        pro.StartInfo.UseShellExecute = False
        pro.StartInfo.CreateNoWindow = False
        pro.StartInfo.RedirectStandardInput = False
        pro.StartInfo.RedirectStandardOutput = False
        pro.StartInfo.RedirectStandardError = False
        pro.Start()
    End Sub

    Private Sub HilfeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem.Click
        Dim URL As String
        URL = "http://www.vendor.example/files/crm-hilfe.pdf"
        Process.Start(URL)
    End Sub
End Class
