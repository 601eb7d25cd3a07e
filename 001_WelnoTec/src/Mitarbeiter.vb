''' <summary>
''' Maintains the rows of the USER table through a grid and a set of text fields, with all database
''' access going through SqlHelper. Selecting a grid row copies its values into the fields, and
''' typing in a field marks the record as changed. The New button clears the fields and marks the
''' record as new. Save then updates the selected row by its USER_Id or inserts a new one built from
''' the fields, reloads the grid and refills the fields. Pressing Enter moves focus from field to
''' field and ends by clicking Save.
''' </summary>
Public Class Mitarbeiter
    ''' <summary>
    ''' Maps database column names to grid headers, e.g. PERSONALNR is shown as "Ma.-Nr.". It is
    ''' passed to every grid reload after Load.
    ''' </summary>
    Public ma_spalten As Dictionary(Of String, String) = New Dictionary(Of String, String) 'spaltentitel für DataGridView.  Key: column name, value: spaltenüberschrift
    Private Sqlhelfer As SqlHelper 'sql-abstraction
    ''' <summary>
    ''' The initial "unknown" matches no case in btnsave_Click, so Save does nothing until an edit
    ''' or New sets a state.
    ''' </summary>
    Private datensatz As String = "unknown" 'status des aktuellen datensatzes, + dieser eingabedaten (unchanged, changed, new)
    Private Sub Mitarbeiter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Sqlhelfer = New SqlHelper(New ArrayList From {My.Settings.Server, My.Settings.Port, My.Settings.DbUser, My.Settings.Passwd, My.Settings.Datab}) 'settings auslesen, und an sqlhelper weiterreichen

        spalten() 'spaltennamen festlegen
        Me.Sqlhelfer.FillDGV(Me.dgvmitarbeiter, "USER")

        'Formularfelder befüllen
        If Me.dgvmitarbeiter.RowCount > 0 Then
            ' An empty grid has no CurrentRow, hence the RowCount check. The fields are filled
            ' from the row with the selected USER_Id.
            Me.Sqlhelfer.FillForm(Me.tbcMAuser, "USER", CInt(Me.dgvmitarbeiter.CurrentRow.Cells("USER_Id").Value))
        End If
        Me.txtMApasswd.Text = "" 'gespeichert ist nur der Hash; ein neues Passwort ersetzt ihn
        ' KeyPreview lets the form's KeyDown see Escape even while a text field has focus.
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Escape closes and disposes the form only after OK in the confirmation, so unsaved input is
    ''' discarded.
    ''' </summary>
    Private Sub funktionstasten(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            If MsgBox("alle Eingaben löschen?", vbOKCancel, False) = vbOK Then
                Me.Close()
                Me.Dispose()
                e.Handled = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Enter moves focus along the chain first name, last name, login, password, and personnel
    ''' number, department, info, Save button.
    ''' </summary>
    Private Sub txtmavorname_enter(sender As Object, e As KeyPressEventArgs) Handles txtMAvorname.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.txtMAnachname.Focus()
        End If
    End Sub
    Private Sub nachname_enter(sender As Object, e As KeyPressEventArgs) Handles txtMAnachname.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.txtMAlogin.Focus()
        End If
    End Sub
    Private Sub txtmalogin_enter(sender As Object, e As KeyPressEventArgs) Handles txtMAlogin.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.txtMApasswd.Focus()
        End If
        

    End Sub
    Private Sub txtmapasswd_enter(sender As Object, e As KeyPressEventArgs) Handles txtMApasswd.KeyPress

    End Sub
    Private Sub cmbmarolle_enter(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr Then
            Me.txtpersonalnr.Focus()
        End If
    End Sub
    Private Sub txtpersonalnr_enter(sender As Object, e As KeyPressEventArgs) Handles txtpersonalnr.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.txtMAabteilung.Focus()
        End If
    End Sub
    Private Sub txtmaabteilung_enter(sender As Object, e As KeyPressEventArgs) Handles txtMAabteilung.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.txtMAkurzinfo.Focus()
        End If
    End Sub
    Private Sub txtmakurzinfo_enter(sender As Object, e As KeyPressEventArgs) Handles txtMAkurzinfo.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.btnsave.Focus()
        End If
    End Sub

    Private Sub btnsave_enter(sender As Object, e As KeyPressEventArgs) Handles btnsave.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.btnsave.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' The dictionary is cleared first so that repeated calls do not hit duplicate keys in Add.
    ''' </summary>
    Public Sub spalten()
        Me.ma_spalten.Clear()
        Me.ma_spalten.Add("VORNAME", "Vorname")
        Me.ma_spalten.Add("NACHNAME", "Nachname")
        Me.ma_spalten.Add("ABTEILUNG", "Abt.")
        Me.ma_spalten.Add("KURZINFO", "Info")
        Me.ma_spalten.Add("USERNAME", "Login")
        Me.ma_spalten.Add("PERSONALNR", "Ma.-Nr.")
        Me.ma_spalten.Add("ROLLE", "Rolle")

    End Sub
    Private Sub dgvmitarbeiter_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvmitarbeiter.CurrentCellChanged
        ' When no cell is selected, as on an empty grid, CurrentRow would be Nothing, so the
        ' handler returns early.
        If IsNothing(Me.dgvmitarbeiter.CurrentCell) Then Return
        ' Setting these texts can raise Eingabe_TextChanged, so selecting another row can mark the
        ' record as changed.
        Me.txtMAabteilung.Text = CStr(Me.dgvmitarbeiter.CurrentRow.Cells("ABTEILUNG").Value)
        Me.txtMAkurzinfo.Text = CStr(Me.dgvmitarbeiter.CurrentRow.Cells("KURZINFO").Value)
        Me.txtMAlogin.Text = CStr(Me.dgvmitarbeiter.CurrentRow.Cells("USERNAME").Value)
        Me.txtMAnachname.Text = CStr(Me.dgvmitarbeiter.CurrentRow.Cells("NACHNAME").Value)
        Me.txtMApasswd.Text = "" 'gespeichert ist nur der Hash; ein neues Passwort ersetzt ihn
        Me.txtMAvorname.Text = CStr(Me.dgvmitarbeiter.CurrentRow.Cells("VORNAME").Value)
        Me.txtpersonalnr.Text = CStr(Me.dgvmitarbeiter.CurrentRow.Cells("PERSONALNR").Value)
    End Sub

    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        Select Case Me.datensatz
            Case "unchanged" 'nix tun
                Return

            Case "changed"
                ' Updates the row whose USER_Id is in the selected grid row, so the selection must
                ' still be the edited record.
                Me.Sqlhelfer.UpdateRow("USER", CInt(Me.dgvmitarbeiter.CurrentRow.Cells("USER_Id").Value), neuermitarbeiter())
                Me.Sqlhelfer.FillDGV(Me.dgvmitarbeiter, "USER", , Me.ma_spalten)
                dgvmitarbeiter_CurrentCellChanged(sender, e) 'Felder neu aus der aktuellen Zeile, die beim Neuladen leer war
                ' The state is reset after the refill because the refill's TextChanged events
                ' would otherwise leave it at "changed".
                Me.datensatz = "unchanged"
            Case "new"
                Me.Sqlhelfer.InsertRow("USER", neuermitarbeiter())
                Me.Sqlhelfer.FillDGV(Me.dgvmitarbeiter, "USER", , Me.ma_spalten)
                dgvmitarbeiter_CurrentCellChanged(sender, e) 'Felder neu aus der aktuellen Zeile, die beim Neuladen leer war
                Me.datensatz = "unchanged"

        End Select
    End Sub
    ''' <summary>
    ''' Builds the column-to-value map used for both update and insert. Its keys are the USER column
    ''' names.
    ''' </summary>
    Private Function neuermitarbeiter() As Dictionary(Of String, Object)
        Dim dict As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        dict.Add("ABTEILUNG", Me.txtMAabteilung.Text)
        dict.Add("KURZINFO", Me.txtMAkurzinfo.Text)
        dict.Add("USERNAME", Me.txtMAlogin.Text)
        dict.Add("NACHNAME", Me.txtMAnachname.Text)
        ' With an empty password box, PASSWD is left out, so an update keeps the stored hash.
        If Me.txtMApasswd.Text <> "" Then dict.Add("PASSWD", PasswortHash(Me.txtMApasswd.Text)) 'leer: das gespeicherte bleibt
        dict.Add("VORNAME", Me.txtMAvorname.Text)
        dict.Add("PERSONALNR", Me.txtpersonalnr.Text)
        Return dict
    End Function

    Private Sub btnnew_Click(sender As Object, e As EventArgs) Handles btnnew.Click
        AllgemeinFunktionen.clearInput(Me.tbcMAuser)
        ' The state is set after clearInput because clearing the fields fires TextChanged, which
        ' would otherwise leave it at "changed".
        Me.datensatz = "new"
        Me.txtMAvorname.Focus()
    End Sub

    Private Sub btndelete_Click(sender As Object, e As EventArgs) Handles btndelete.Click
        If IsNothing(Me.dgvmitarbeiter.CurrentRow) Then Return
        If MsgBox("Möchten Sie wirklich diesen Mitarbeiter löschen?", MsgBoxStyle.YesNo, "Wirklich löschen?") = MsgBoxResult.Yes Then
            ' The grid is reloaded only if DeleteRow reports success. A No answer or a failed
            ' delete leaves the grid and fields unchanged.
            If Me.Sqlhelfer.DeleteRow("USER", "USER_Id", CType(Me.dgvmitarbeiter.CurrentRow.Cells("USER_Id").Value, Integer)) Then
                Me.Sqlhelfer.FillDGV(Me.dgvmitarbeiter, "USER", , Me.ma_spalten)
                dgvmitarbeiter_CurrentCellChanged(sender, e) 'Felder neu aus der aktuellen Zeile, die beim Neuladen leer war
            End If
        End If
    End Sub
    Private Sub Eingabe_TextChanged(sender As Object, e As EventArgs) Handles txtMAvorname.TextChanged, txtMAnachname.TextChanged, txtMAkurzinfo.TextChanged, txtMAabteilung.TextChanged, txtMAlogin.TextChanged, txtMApasswd.TextChanged, txtpersonalnr.TextChanged
        ' A new record stays "new" while typing, so Save inserts it rather than updating the
        ' selected row.
        If Me.datensatz <> "new" Then
            Me.datensatz = "changed"
        End If
    End Sub
End Class
