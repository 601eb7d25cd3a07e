<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mitarbeiter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mitarbeiter))
        Me.tabcMitarbeiter = New System.Windows.Forms.TabControl()
        Me.tbcMAuser = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gboxUserAdd = New System.Windows.Forms.GroupBox()
        Me.btndelete = New System.Windows.Forms.Button()
        Me.btnnew = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMAlogin = New System.Windows.Forms.TextBox()
        Me.txtMApasswd = New System.Windows.Forms.TextBox()
        Me.txtMAvorname = New System.Windows.Forms.TextBox()
        Me.txtMAnachname = New System.Windows.Forms.TextBox()
        Me.txtMAabteilung = New System.Windows.Forms.TextBox()
        Me.txtMAkurzinfo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtpersonalnr = New System.Windows.Forms.TextBox()
        Me.gboxVerwaltungListe = New System.Windows.Forms.GroupBox()
        Me.dgvmitarbeiter = New System.Windows.Forms.DataGridView()
        Me.USER_Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.USERNAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PERSONALNR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VORNAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NACHNAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ABTEILUNG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KURZINFO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PASSWD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabcMitarbeiter.SuspendLayout()
        Me.tbcMAuser.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gboxUserAdd.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gboxVerwaltungListe.SuspendLayout()
        CType(Me.dgvmitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabcMitarbeiter
        '
        Me.tabcMitarbeiter.Controls.Add(Me.tbcMAuser)
        Me.tabcMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcMitarbeiter.Location = New System.Drawing.Point(0, 0)
        Me.tabcMitarbeiter.Name = "tabcMitarbeiter"
        Me.tabcMitarbeiter.SelectedIndex = 0
        Me.tabcMitarbeiter.Size = New System.Drawing.Size(705, 578)
        Me.tabcMitarbeiter.TabIndex = 0
        '
        'tbcMAuser
        '
        Me.tbcMAuser.Controls.Add(Me.TableLayoutPanel1)
        Me.tbcMAuser.Location = New System.Drawing.Point(4, 22)
        Me.tbcMAuser.Name = "tbcMAuser"
        Me.tbcMAuser.Padding = New System.Windows.Forms.Padding(3)
        Me.tbcMAuser.Size = New System.Drawing.Size(697, 552)
        Me.tbcMAuser.TabIndex = 0
        Me.tbcMAuser.Text = "Verwaltung"
        Me.tbcMAuser.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gboxUserAdd, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gboxVerwaltungListe, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(691, 546)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'gboxUserAdd
        '
        Me.gboxUserAdd.Controls.Add(Me.btndelete)
        Me.gboxUserAdd.Controls.Add(Me.btnnew)
        Me.gboxUserAdd.Controls.Add(Me.btnsave)
        Me.gboxUserAdd.Controls.Add(Me.TableLayoutPanel2)
        Me.gboxUserAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gboxUserAdd.Location = New System.Drawing.Point(3, 3)
        Me.gboxUserAdd.Name = "gboxUserAdd"
        Me.gboxUserAdd.Size = New System.Drawing.Size(685, 154)
        Me.gboxUserAdd.TabIndex = 0
        Me.gboxUserAdd.TabStop = False
        Me.gboxUserAdd.Text = "Benutzer / Mitarbeiter"
        '
        'btndelete
        '
        Me.btndelete.Location = New System.Drawing.Point(588, 94)
        Me.btndelete.Name = "btndelete"
        Me.btndelete.Size = New System.Drawing.Size(79, 23)
        Me.btndelete.TabIndex = 11
        Me.btndelete.Text = "Löschen"
        Me.btndelete.UseVisualStyleBackColor = True
        '
        'btnnew
        '
        Me.btnnew.Location = New System.Drawing.Point(588, 20)
        Me.btnnew.Name = "btnnew"
        Me.btnnew.Size = New System.Drawing.Size(79, 23)
        Me.btnnew.TabIndex = 10
        Me.btnnew.Text = "Hinzufügen"
        Me.btnnew.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(588, 47)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(79, 23)
        Me.btnsave.TabIndex = 9
        Me.btnsave.Text = "Speichern"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 212.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtMAlogin, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtMApasswd, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtMAvorname, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtMAnachname, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtMAabteilung, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtMAkurzinfo, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtpersonalnr, 3, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(18, 13)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(552, 135)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 25)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Loginname:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(3, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 25)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Passwort:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAlogin
        '
        Me.txtMAlogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMAlogin.Location = New System.Drawing.Point(88, 28)
        Me.txtMAlogin.MaxLength = 50
        Me.txtMAlogin.Name = "txtMAlogin"
        Me.txtMAlogin.Size = New System.Drawing.Size(164, 20)
        Me.txtMAlogin.TabIndex = 3
        Me.txtMAlogin.Tag = "USERNAME"
        '
        'txtMApasswd
        '
        Me.txtMApasswd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMApasswd.Location = New System.Drawing.Point(88, 53)
        Me.txtMApasswd.MaxLength = 50
        Me.txtMApasswd.Name = "txtMApasswd"
        Me.txtMApasswd.Size = New System.Drawing.Size(164, 20)
        Me.txtMApasswd.TabIndex = 4
        Me.txtMApasswd.Tag = "PASSWD"
        Me.txtMApasswd.UseSystemPasswordChar = True
        '
        'txtMAvorname
        '
        Me.txtMAvorname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMAvorname.Location = New System.Drawing.Point(88, 3)
        Me.txtMAvorname.MaxLength = 50
        Me.txtMAvorname.Name = "txtMAvorname"
        Me.txtMAvorname.Size = New System.Drawing.Size(164, 20)
        Me.txtMAvorname.TabIndex = 1
        Me.txtMAvorname.Tag = "VORNAME"
        '
        'txtMAnachname
        '
        Me.txtMAnachname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMAnachname.Location = New System.Drawing.Point(343, 3)
        Me.txtMAnachname.MaxLength = 50
        Me.txtMAnachname.Name = "txtMAnachname"
        Me.txtMAnachname.Size = New System.Drawing.Size(206, 20)
        Me.txtMAnachname.TabIndex = 2
        Me.txtMAnachname.Tag = "NACHNAME"
        '
        'txtMAabteilung
        '
        Me.txtMAabteilung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMAabteilung.Location = New System.Drawing.Point(343, 53)
        Me.txtMAabteilung.MaxLength = 50
        Me.txtMAabteilung.Name = "txtMAabteilung"
        Me.txtMAabteilung.Size = New System.Drawing.Size(206, 20)
        Me.txtMAabteilung.TabIndex = 7
        Me.txtMAabteilung.Tag = "ABTEILUNG"
        '
        'txtMAkurzinfo
        '
        Me.txtMAkurzinfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMAkurzinfo.Location = New System.Drawing.Point(343, 78)
        Me.txtMAkurzinfo.MaxLength = 50
        Me.txtMAkurzinfo.Name = "txtMAkurzinfo"
        Me.txtMAkurzinfo.Size = New System.Drawing.Size(206, 20)
        Me.txtMAkurzinfo.TabIndex = 8
        Me.txtMAkurzinfo.Tag = "KURZINFO"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 25)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Vorname:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(258, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 25)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Nachname:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Location = New System.Drawing.Point(286, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 25)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Abteilung"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(258, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 25)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Kurzinfo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(258, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 25)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Personal-Nr.:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtpersonalnr
        '
        Me.txtpersonalnr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtpersonalnr.Location = New System.Drawing.Point(343, 28)
        Me.txtpersonalnr.MaxLength = 12
        Me.txtpersonalnr.Name = "txtpersonalnr"
        Me.txtpersonalnr.Size = New System.Drawing.Size(206, 20)
        Me.txtpersonalnr.TabIndex = 6
        '
        'gboxVerwaltungListe
        '
        Me.gboxVerwaltungListe.Controls.Add(Me.dgvmitarbeiter)
        Me.gboxVerwaltungListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gboxVerwaltungListe.Location = New System.Drawing.Point(3, 163)
        Me.gboxVerwaltungListe.Name = "gboxVerwaltungListe"
        Me.gboxVerwaltungListe.Size = New System.Drawing.Size(685, 380)
        Me.gboxVerwaltungListe.TabIndex = 1
        Me.gboxVerwaltungListe.TabStop = False
        Me.gboxVerwaltungListe.Text = "Mitarbeiterliste"
        '
        'dgvmitarbeiter
        '
        Me.dgvmitarbeiter.AllowUserToAddRows = False
        Me.dgvmitarbeiter.AllowUserToDeleteRows = False
        Me.dgvmitarbeiter.AllowUserToOrderColumns = True
        Me.dgvmitarbeiter.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvmitarbeiter.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.dgvmitarbeiter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvmitarbeiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.USER_Id, Me.USERNAME, Me.PERSONALNR, Me.VORNAME, Me.NACHNAME, Me.ABTEILUNG, Me.KURZINFO, Me.PASSWD})
        Me.dgvmitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvmitarbeiter.Location = New System.Drawing.Point(3, 16)
        Me.dgvmitarbeiter.Name = "dgvmitarbeiter"
        Me.dgvmitarbeiter.RowHeadersWidth = 5
        Me.dgvmitarbeiter.Size = New System.Drawing.Size(679, 361)
        Me.dgvmitarbeiter.TabIndex = 0
        '
        'USER_Id
        '
        Me.USER_Id.HeaderText = "Id"
        Me.USER_Id.Name = "USER_Id"
        Me.USER_Id.Visible = False
        '
        'USERNAME
        '
        Me.USERNAME.HeaderText = "Loginname"
        Me.USERNAME.Name = "USERNAME"
        '
        'PERSONALNR
        '
        Me.PERSONALNR.HeaderText = "Personal-Nr."
        Me.PERSONALNR.Name = "PERSONALNR"
        '
        'VORNAME
        '
        Me.VORNAME.HeaderText = "Vorname"
        Me.VORNAME.Name = "VORNAME"
        '
        'NACHNAME
        '
        Me.NACHNAME.HeaderText = "Nachname"
        Me.NACHNAME.Name = "NACHNAME"
        '
        'ABTEILUNG
        '
        Me.ABTEILUNG.HeaderText = "Abteilung"
        Me.ABTEILUNG.Name = "ABTEILUNG"
        '
        'KURZINFO
        '
        Me.KURZINFO.HeaderText = "Info"
        Me.KURZINFO.Name = "KURZINFO"
        '
        'PASSWD
        '
        Me.PASSWD.HeaderText = "Passwort"
        Me.PASSWD.Name = "PASSWD"
        Me.PASSWD.Visible = False
        '
        'Mitarbeiter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 578)
        Me.Controls.Add(Me.tabcMitarbeiter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Mitarbeiter"
        Me.Text = "Mitarbeiter"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabcMitarbeiter.ResumeLayout(False)
        Me.tbcMAuser.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gboxUserAdd.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.gboxVerwaltungListe.ResumeLayout(False)
        CType(Me.dgvmitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabcMitarbeiter As System.Windows.Forms.TabControl
    Friend WithEvents tbcMAuser As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gboxUserAdd As System.Windows.Forms.GroupBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gboxVerwaltungListe As System.Windows.Forms.GroupBox
    Friend WithEvents txtMAlogin As System.Windows.Forms.TextBox
    Friend WithEvents txtMApasswd As System.Windows.Forms.TextBox
    Friend WithEvents txtMAvorname As System.Windows.Forms.TextBox
    Friend WithEvents txtMAnachname As System.Windows.Forms.TextBox
    Friend WithEvents txtMAabteilung As System.Windows.Forms.TextBox
    Friend WithEvents txtMAkurzinfo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dgvmitarbeiter As System.Windows.Forms.DataGridView
    Friend WithEvents btndelete As System.Windows.Forms.Button
    Friend WithEvents btnnew As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtpersonalnr As System.Windows.Forms.TextBox
    Friend WithEvents USER_Id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents USERNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PERSONALNR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VORNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NACHNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABTEILUNG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KURZINFO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PASSWD As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
