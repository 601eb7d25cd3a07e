<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Admin
    Inherits System.Windows.Forms.Form

    'Form esetzt den Löschvorgang außer für Steuerelemente.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Admin))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.lblDatenbank = New System.Windows.Forms.Label
        Me.labelPasswort = New System.Windows.Forms.Label
        Me.labelBenutzer = New System.Windows.Forms.Label
        Me.btnSpeichern = New System.Windows.Forms.Button
        Me.labelPort = New System.Windows.Forms.Label
        Me.labelServer = New System.Windows.Forms.Label
        Me.labelMandant = New System.Windows.Forms.Label
        Me.txtDatenbank = New System.Windows.Forms.TextBox
        Me.txtBenutzer = New System.Windows.Forms.TextBox
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.txtPasswort = New System.Windows.Forms.TextBox
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtMandant = New System.Windows.Forms.TextBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Mandant = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Server = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Port = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Benutzer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Passwort = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Datenbank = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DBTyp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Datenbankversion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnMandantHinzu = New System.Windows.Forms.Button
        Me.btnMandantEdit = New System.Windows.Forms.Button
        Me.delete = New System.Windows.Forms.Button
        Me.txtDBVersion = New System.Windows.Forms.TextBox
        Me.txtProgVersion = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.lblDatenbank)
        Me.GroupBox1.Controls.Add(Me.labelPasswort)
        Me.GroupBox1.Controls.Add(Me.labelBenutzer)
        Me.GroupBox1.Controls.Add(Me.btnSpeichern)
        Me.GroupBox1.Controls.Add(Me.labelPort)
        Me.GroupBox1.Controls.Add(Me.labelServer)
        Me.GroupBox1.Controls.Add(Me.labelMandant)
        Me.GroupBox1.Controls.Add(Me.txtDatenbank)
        Me.GroupBox1.Controls.Add(Me.txtBenutzer)
        Me.GroupBox1.Controls.Add(Me.txtServer)
        Me.GroupBox1.Controls.Add(Me.txtPasswort)
        Me.GroupBox1.Controls.Add(Me.txtPort)
        Me.GroupBox1.Controls.Add(Me.txtMandant)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(436, 172)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mandantenerfassung"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(262, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "DB-Typ"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Mysql", "MS-SQL"})
        Me.ComboBox1.Location = New System.Drawing.Point(318, 107)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(99, 21)
        Me.ComboBox1.TabIndex = 13
        '
        'lblDatenbank
        '
        Me.lblDatenbank.AutoSize = True
        Me.lblDatenbank.Location = New System.Drawing.Point(6, 111)
        Me.lblDatenbank.Name = "lblDatenbank"
        Me.lblDatenbank.Size = New System.Drawing.Size(86, 13)
        Me.lblDatenbank.TabIndex = 12
        Me.lblDatenbank.Text = "Datenbankname"
        '
        'labelPasswort
        '
        Me.labelPasswort.AutoSize = True
        Me.labelPasswort.Location = New System.Drawing.Point(262, 85)
        Me.labelPasswort.Name = "labelPasswort"
        Me.labelPasswort.Size = New System.Drawing.Size(50, 13)
        Me.labelPasswort.TabIndex = 11
        Me.labelPasswort.Text = "Passwort"
        '
        'labelBenutzer
        '
        Me.labelBenutzer.AutoSize = True
        Me.labelBenutzer.Location = New System.Drawing.Point(6, 85)
        Me.labelBenutzer.Name = "labelBenutzer"
        Me.labelBenutzer.Size = New System.Drawing.Size(49, 13)
        Me.labelBenutzer.TabIndex = 10
        Me.labelBenutzer.Text = "Benutzer"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(318, 142)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(99, 23)
        Me.btnSpeichern.TabIndex = 8
        Me.btnSpeichern.Text = "als neu speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'labelPort
        '
        Me.labelPort.AutoSize = True
        Me.labelPort.Location = New System.Drawing.Point(262, 59)
        Me.labelPort.Name = "labelPort"
        Me.labelPort.Size = New System.Drawing.Size(26, 13)
        Me.labelPort.TabIndex = 9
        Me.labelPort.Text = "Port"
        '
        'labelServer
        '
        Me.labelServer.AutoSize = True
        Me.labelServer.Location = New System.Drawing.Point(6, 59)
        Me.labelServer.Name = "labelServer"
        Me.labelServer.Size = New System.Drawing.Size(38, 13)
        Me.labelServer.TabIndex = 8
        Me.labelServer.Text = "Server"
        '
        'labelMandant
        '
        Me.labelMandant.AutoSize = True
        Me.labelMandant.Location = New System.Drawing.Point(6, 33)
        Me.labelMandant.Name = "labelMandant"
        Me.labelMandant.Size = New System.Drawing.Size(49, 13)
        Me.labelMandant.TabIndex = 7
        Me.labelMandant.Text = "Mandant"
        '
        'txtDatenbank
        '
        Me.txtDatenbank.Location = New System.Drawing.Point(108, 108)
        Me.txtDatenbank.Name = "txtDatenbank"
        Me.txtDatenbank.Size = New System.Drawing.Size(148, 20)
        Me.txtDatenbank.TabIndex = 4
        '
        'txtBenutzer
        '
        Me.txtBenutzer.Location = New System.Drawing.Point(108, 82)
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.Size = New System.Drawing.Size(148, 20)
        Me.txtBenutzer.TabIndex = 3
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(108, 56)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(148, 20)
        Me.txtServer.TabIndex = 2
        '
        'txtPasswort
        '
        Me.txtPasswort.Location = New System.Drawing.Point(318, 82)
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Size = New System.Drawing.Size(99, 20)
        Me.txtPasswort.TabIndex = 7
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(318, 56)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(99, 20)
        Me.txtPort.TabIndex = 5
        Me.txtPort.Text = "1433"
        '
        'txtMandant
        '
        Me.txtMandant.Location = New System.Drawing.Point(108, 30)
        Me.txtMandant.Name = "txtMandant"
        Me.txtMandant.Size = New System.Drawing.Size(309, 20)
        Me.txtMandant.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Mandant, Me.Server, Me.Port, Me.Benutzer, Me.Passwort, Me.Datenbank, Me.DBTyp, Me.Datenbankversion})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 190)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 5
        Me.DataGridView1.Size = New System.Drawing.Size(607, 157)
        Me.DataGridView1.TabIndex = 2
        '
        'Mandant
        '
        Me.Mandant.HeaderText = "Mandant"
        Me.Mandant.Name = "Mandant"
        '
        'Server
        '
        Me.Server.HeaderText = "Server"
        Me.Server.Name = "Server"
        '
        'Port
        '
        Me.Port.HeaderText = "Port"
        Me.Port.Name = "Port"
        '
        'Benutzer
        '
        Me.Benutzer.HeaderText = "Benutzer"
        Me.Benutzer.Name = "Benutzer"
        '
        'Passwort
        '
        Me.Passwort.HeaderText = "Passwort"
        Me.Passwort.Name = "Passwort"
        '
        'Datenbank
        '
        Me.Datenbank.HeaderText = "DB"
        Me.Datenbank.Name = "Datenbank"
        '
        'DBTyp
        '
        Me.DBTyp.HeaderText = "DB-Typ"
        Me.DBTyp.Name = "DBTyp"
        '
        'Datenbankversion
        '
        Me.Datenbankversion.HeaderText = "Datenbankversion"
        Me.Datenbankversion.Name = "Datenbankversion"
        Me.Datenbankversion.Visible = False
        '
        'btnMandantHinzu
        '
        Me.btnMandantHinzu.Location = New System.Drawing.Point(476, 40)
        Me.btnMandantHinzu.Name = "btnMandantHinzu"
        Me.btnMandantHinzu.Size = New System.Drawing.Size(117, 23)
        Me.btnMandantHinzu.TabIndex = 9
        Me.btnMandantHinzu.Text = "Mandant Hinzufügen"
        Me.btnMandantHinzu.UseVisualStyleBackColor = True
        '
        'btnMandantEdit
        '
        Me.btnMandantEdit.Location = New System.Drawing.Point(476, 66)
        Me.btnMandantEdit.Name = "btnMandantEdit"
        Me.btnMandantEdit.Size = New System.Drawing.Size(117, 23)
        Me.btnMandantEdit.TabIndex = 10
        Me.btnMandantEdit.Text = "Änderung speichern"
        Me.btnMandantEdit.UseVisualStyleBackColor = True
        '
        'delete
        '
        Me.delete.Location = New System.Drawing.Point(476, 92)
        Me.delete.Name = "delete"
        Me.delete.Size = New System.Drawing.Size(117, 23)
        Me.delete.TabIndex = 11
        Me.delete.Text = "Mandant löschen"
        Me.delete.UseVisualStyleBackColor = True
        '
        'txtDBVersion
        '
        Me.txtDBVersion.Location = New System.Drawing.Point(476, 131)
        Me.txtDBVersion.Name = "txtDBVersion"
        Me.txtDBVersion.Size = New System.Drawing.Size(36, 20)
        Me.txtDBVersion.TabIndex = 6
        Me.txtDBVersion.Visible = False
        '
        'txtProgVersion
        '
        Me.txtProgVersion.Location = New System.Drawing.Point(518, 130)
        Me.txtProgVersion.Name = "txtProgVersion"
        Me.txtProgVersion.Size = New System.Drawing.Size(37, 20)
        Me.txtProgVersion.TabIndex = 7
        Me.txtProgVersion.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(455, 366)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Tag = "evvebex - business & it-solutions   Telefon: +49 0000 000000"
        Me.Label2.Text = "(c) 2012 evvebex - business & it-solutions"
        '
        'Admin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 381)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtProgVersion)
        Me.Controls.Add(Me.txtDBVersion)
        Me.Controls.Add(Me.delete)
        Me.Controls.Add(Me.btnMandantEdit)
        Me.Controls.Add(Me.btnMandantHinzu)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Admin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Admin-Tool"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents txtDatenbank As System.Windows.Forms.TextBox
    Friend WithEvents txtBenutzer As System.Windows.Forms.TextBox
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents txtPasswort As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtMandant As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnMandantHinzu As System.Windows.Forms.Button
    Friend WithEvents btnMandantEdit As System.Windows.Forms.Button
    Friend WithEvents lblDatenbank As System.Windows.Forms.Label
    Friend WithEvents labelPasswort As System.Windows.Forms.Label
    Friend WithEvents labelBenutzer As System.Windows.Forms.Label
    Friend WithEvents labelPort As System.Windows.Forms.Label
    Friend WithEvents labelServer As System.Windows.Forms.Label
    Friend WithEvents labelMandant As System.Windows.Forms.Label
    Friend WithEvents delete As System.Windows.Forms.Button
    Friend WithEvents txtDBVersion As System.Windows.Forms.TextBox
    Friend WithEvents txtProgVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Mandant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Server As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Port As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Benutzer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Passwort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Datenbank As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DBTyp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Datenbankversion As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
