<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTdCRM
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTdCRM))
        Me.tlpHauptansicht = New System.Windows.Forms.TableLayoutPanel()
        Me.grpKunde = New System.Windows.Forms.GroupBox()
        Me.grpKundenInfo = New System.Windows.Forms.GroupBox()
        Me.panKundeninfo = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmbHardware = New WelnoTec.UnboundComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbKunden = New WelnoTec.UnboundComboBox()
        Me.grpInfo = New System.Windows.Forms.GroupBox()
        Me.panObjektinfo = New System.Windows.Forms.Panel()
        Me.grpHistorie = New System.Windows.Forms.GroupBox()
        Me.panObjektHistorie = New System.Windows.Forms.Panel()
        Me.btnHistorieHinzufügen = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnHardHinzufügen = New System.Windows.Forms.Button()
        Me.btnKDhinzufügen = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ProgrammToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BenutzerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KundeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgewähltenBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HardwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HinzufügenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgewähltenBearbeitenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistorieLogHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KompletteKundendokumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjektinformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjektinformationInklHistorieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FernwartungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpHauptansicht.SuspendLayout()
        Me.grpKunde.SuspendLayout()
        Me.grpKundenInfo.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.grpHistorie.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpHauptansicht
        '
        Me.tlpHauptansicht.ColumnCount = 3
        Me.tlpHauptansicht.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpHauptansicht.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHauptansicht.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpHauptansicht.Controls.Add(Me.grpKunde, 0, 1)
        Me.tlpHauptansicht.Controls.Add(Me.grpInfo, 1, 1)
        Me.tlpHauptansicht.Controls.Add(Me.grpHistorie, 2, 1)
        Me.tlpHauptansicht.Controls.Add(Me.btnHistorieHinzufügen, 2, 2)
        Me.tlpHauptansicht.Controls.Add(Me.TableLayoutPanel1, 0, 2)
        Me.tlpHauptansicht.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHauptansicht.Location = New System.Drawing.Point(0, 0)
        Me.tlpHauptansicht.Name = "tlpHauptansicht"
        Me.tlpHauptansicht.RowCount = 3
        Me.tlpHauptansicht.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpHauptansicht.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHauptansicht.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpHauptansicht.Size = New System.Drawing.Size(842, 626)
        Me.tlpHauptansicht.TabIndex = 0
        '
        'grpKunde
        '
        Me.grpKunde.Controls.Add(Me.grpKundenInfo)
        Me.grpKunde.Controls.Add(Me.cmbHardware)
        Me.grpKunde.Controls.Add(Me.Label1)
        Me.grpKunde.Controls.Add(Me.cmbKunden)
        Me.grpKunde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKunde.Location = New System.Drawing.Point(3, 27)
        Me.grpKunde.Name = "grpKunde"
        Me.grpKunde.Size = New System.Drawing.Size(204, 556)
        Me.grpKunde.TabIndex = 6
        Me.grpKunde.TabStop = False
        Me.grpKunde.Text = "Kunde"
        '
        'grpKundenInfo
        '
        Me.grpKundenInfo.Controls.Add(Me.panKundeninfo)
        Me.grpKundenInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKundenInfo.Location = New System.Drawing.Point(3, 71)
        Me.grpKundenInfo.Name = "grpKundenInfo"
        Me.grpKundenInfo.Size = New System.Drawing.Size(198, 482)
        Me.grpKundenInfo.TabIndex = 1
        Me.grpKundenInfo.TabStop = False
        Me.grpKundenInfo.Text = "Kundeninfo"
        '
        'panKundeninfo
        '
        Me.panKundeninfo.AutoScroll = True
        Me.panKundeninfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panKundeninfo.Location = New System.Drawing.Point(3, 16)
        Me.panKundeninfo.Name = "panKundeninfo"
        Me.panKundeninfo.Size = New System.Drawing.Size(192, 463)
        Me.panKundeninfo.TabIndex = 0
        '
        'cmbHardware
        '
        Me.cmbHardware.AnzeigeSpalte = ""
        Me.cmbHardware.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmbHardware.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHardware.FormattingEnabled = True
        Me.cmbHardware.Location = New System.Drawing.Point(3, 50)
        Me.cmbHardware.Name = "cmbHardware"
        Me.cmbHardware.SelectedValue = 0
        Me.cmbHardware.Size = New System.Drawing.Size(198, 21)
        Me.cmbHardware.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(3, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Hardware"
        '
        'cmbKunden
        '
        Me.cmbKunden.AnzeigeSpalte = ""
        Me.cmbKunden.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmbKunden.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKunden.FormattingEnabled = True
        Me.cmbKunden.Location = New System.Drawing.Point(3, 16)
        Me.cmbKunden.Name = "cmbKunden"
        Me.cmbKunden.SelectedValue = 0
        Me.cmbKunden.Size = New System.Drawing.Size(198, 21)
        Me.cmbKunden.TabIndex = 1
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.panObjektinfo)
        Me.grpInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpInfo.Location = New System.Drawing.Point(213, 27)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(415, 556)
        Me.grpInfo.TabIndex = 8
        Me.grpInfo.TabStop = False
        Me.grpInfo.Text = "Informationen"
        '
        'panObjektinfo
        '
        Me.panObjektinfo.AutoScroll = True
        Me.panObjektinfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panObjektinfo.Location = New System.Drawing.Point(3, 16)
        Me.panObjektinfo.Name = "panObjektinfo"
        Me.panObjektinfo.Size = New System.Drawing.Size(409, 537)
        Me.panObjektinfo.TabIndex = 0
        '
        'grpHistorie
        '
        Me.grpHistorie.Controls.Add(Me.panObjektHistorie)
        Me.grpHistorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpHistorie.Location = New System.Drawing.Point(634, 27)
        Me.grpHistorie.Name = "grpHistorie"
        Me.grpHistorie.Size = New System.Drawing.Size(205, 556)
        Me.grpHistorie.TabIndex = 9
        Me.grpHistorie.TabStop = False
        Me.grpHistorie.Text = "Historie"
        '
        'panObjektHistorie
        '
        Me.panObjektHistorie.AutoScroll = True
        Me.panObjektHistorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panObjektHistorie.Location = New System.Drawing.Point(3, 16)
        Me.panObjektHistorie.Name = "panObjektHistorie"
        Me.panObjektHistorie.Size = New System.Drawing.Size(199, 537)
        Me.panObjektHistorie.TabIndex = 1
        '
        'btnHistorieHinzufügen
        '
        Me.btnHistorieHinzufügen.BackgroundImage = My.Resources.Resources.History
        Me.btnHistorieHinzufügen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHistorieHinzufügen.Location = New System.Drawing.Point(634, 589)
        Me.btnHistorieHinzufügen.Name = "btnHistorieHinzufügen"
        Me.btnHistorieHinzufügen.Size = New System.Drawing.Size(32, 32)
        Me.btnHistorieHinzufügen.TabIndex = 11
        Me.btnHistorieHinzufügen.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnHardHinzufügen, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnKDhinzufügen, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 586)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(210, 40)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'btnHardHinzufügen
        '
        Me.btnHardHinzufügen.BackgroundImage = My.Resources.Resources.hardware2
        Me.btnHardHinzufügen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHardHinzufügen.Location = New System.Drawing.Point(108, 3)
        Me.btnHardHinzufügen.Name = "btnHardHinzufügen"
        Me.btnHardHinzufügen.Size = New System.Drawing.Size(32, 32)
        Me.btnHardHinzufügen.TabIndex = 1
        Me.btnHardHinzufügen.UseVisualStyleBackColor = True
        '
        'btnKDhinzufügen
        '
        Me.btnKDhinzufügen.BackgroundImage = My.Resources.Resources.Kunden2
        Me.btnKDhinzufügen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnKDhinzufügen.Location = New System.Drawing.Point(3, 3)
        Me.btnKDhinzufügen.Name = "btnKDhinzufügen"
        Me.btnKDhinzufügen.Size = New System.Drawing.Size(32, 32)
        Me.btnKDhinzufügen.TabIndex = 0
        Me.btnKDhinzufügen.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgrammToolStripMenuItem, Me.KundeToolStripMenuItem, Me.HardwareToolStripMenuItem, Me.DruckenToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(842, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ProgrammToolStripMenuItem
        '
        Me.ProgrammToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeendenToolStripMenuItem, Me.BenutzerToolStripMenuItem1})
        Me.ProgrammToolStripMenuItem.Name = "ProgrammToolStripMenuItem"
        Me.ProgrammToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.ProgrammToolStripMenuItem.Text = "Programm"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'BenutzerToolStripMenuItem1
        '
        Me.BenutzerToolStripMenuItem1.Name = "BenutzerToolStripMenuItem1"
        Me.BenutzerToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.BenutzerToolStripMenuItem1.Text = "Benutzer"
        '
        'KundeToolStripMenuItem
        '
        Me.KundeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HinzufügenToolStripMenuItem, Me.AusgewähltenBearbeitenToolStripMenuItem})
        Me.KundeToolStripMenuItem.Name = "KundeToolStripMenuItem"
        Me.KundeToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.KundeToolStripMenuItem.Text = "Kunde"
        '
        'HinzufügenToolStripMenuItem
        '
        Me.HinzufügenToolStripMenuItem.Name = "HinzufügenToolStripMenuItem"
        Me.HinzufügenToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.HinzufügenToolStripMenuItem.Text = "Hinzufügen"
        '
        'AusgewähltenBearbeitenToolStripMenuItem
        '
        Me.AusgewähltenBearbeitenToolStripMenuItem.Name = "AusgewähltenBearbeitenToolStripMenuItem"
        Me.AusgewähltenBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.AusgewähltenBearbeitenToolStripMenuItem.Text = "Ausgewählten bearbeiten"
        '
        'HardwareToolStripMenuItem
        '
        Me.HardwareToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HinzufügenToolStripMenuItem1, Me.AusgewähltenBearbeitenToolStripMenuItem1, Me.HistorieLogHinzufügenToolStripMenuItem})
        Me.HardwareToolStripMenuItem.Name = "HardwareToolStripMenuItem"
        Me.HardwareToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.HardwareToolStripMenuItem.Text = "Hardware"
        '
        'HinzufügenToolStripMenuItem1
        '
        Me.HinzufügenToolStripMenuItem1.Name = "HinzufügenToolStripMenuItem1"
        Me.HinzufügenToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.HinzufügenToolStripMenuItem1.Text = "Hinzufügen"
        '
        'AusgewähltenBearbeitenToolStripMenuItem1
        '
        Me.AusgewähltenBearbeitenToolStripMenuItem1.Name = "AusgewähltenBearbeitenToolStripMenuItem1"
        Me.AusgewähltenBearbeitenToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.AusgewähltenBearbeitenToolStripMenuItem1.Text = "Ausgewählten bearbeiten"
        '
        'HistorieLogHinzufügenToolStripMenuItem
        '
        Me.HistorieLogHinzufügenToolStripMenuItem.Name = "HistorieLogHinzufügenToolStripMenuItem"
        Me.HistorieLogHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.HistorieLogHinzufügenToolStripMenuItem.Text = "Historie-Log hinzufügen"
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KompletteKundendokumentationToolStripMenuItem, Me.ObjektinformationToolStripMenuItem, Me.ObjektinformationInklHistorieToolStripMenuItem})
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.DruckenToolStripMenuItem.Text = "Drucken"
        '
        'KompletteKundendokumentationToolStripMenuItem
        '
        Me.KompletteKundendokumentationToolStripMenuItem.Name = "KompletteKundendokumentationToolStripMenuItem"
        Me.KompletteKundendokumentationToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.KompletteKundendokumentationToolStripMenuItem.Text = "Komplette Kundendokumentation"
        '
        'ObjektinformationToolStripMenuItem
        '
        Me.ObjektinformationToolStripMenuItem.Name = "ObjektinformationToolStripMenuItem"
        Me.ObjektinformationToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ObjektinformationToolStripMenuItem.Text = "Hardwareinformation"
        '
        'ObjektinformationInklHistorieToolStripMenuItem
        '
        Me.ObjektinformationInklHistorieToolStripMenuItem.Name = "ObjektinformationInklHistorieToolStripMenuItem"
        Me.ObjektinformationInklHistorieToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ObjektinformationInklHistorieToolStripMenuItem.Text = "Hardwareinformation inkl. Historie"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupportToolStripMenuItem, Me.FernwartungToolStripMenuItem, Me.HilfeToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        Me.SupportToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.SupportToolStripMenuItem.Text = "Support"
        '
        'FernwartungToolStripMenuItem
        '
        Me.FernwartungToolStripMenuItem.Name = "FernwartungToolStripMenuItem"
        Me.FernwartungToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.FernwartungToolStripMenuItem.Text = "Fernwartung"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.HilfeToolStripMenuItem.Text = "Online-Hilfe"
        '
        'frmTdCRM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 626)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tlpHauptansicht)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTdCRM"
        Me.Text = "WelnoTec"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlpHauptansicht.ResumeLayout(False)
        Me.grpKunde.ResumeLayout(False)
        Me.grpKunde.PerformLayout()
        Me.grpKundenInfo.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.grpHistorie.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpHauptansicht As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpKunde As System.Windows.Forms.GroupBox
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpHistorie As System.Windows.Forms.GroupBox
    Friend WithEvents grpKundenInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmbKunden As UnboundComboBox
    Friend WithEvents panKundeninfo As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmbHardware As UnboundComboBox
    Friend WithEvents panObjektinfo As System.Windows.Forms.Panel
    Friend WithEvents panObjektHistorie As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents KundeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HinzufügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusgewähltenBearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HardwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HinzufügenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusgewähltenBearbeitenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DruckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KompletteKundendokumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ObjektinformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ObjektinformationInklHistorieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgrammToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistorieLogHinzufügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHistorieHinzufügen As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnKDhinzufügen As System.Windows.Forms.Button
    Friend WithEvents btnHardHinzufügen As System.Windows.Forms.Button
    Friend WithEvents BenutzerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FernwartungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
