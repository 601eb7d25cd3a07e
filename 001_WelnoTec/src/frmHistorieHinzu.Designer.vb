<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistorieHinzu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHistorieHinzu))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtTitel = New System.Windows.Forms.TextBox()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.dtpHistorieDatum = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblTitel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBeschreibung, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTitel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBeschreibung, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDatum, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpHistorieDatum, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(491, 322)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblTitel
        '
        Me.lblTitel.AutoSize = True
        Me.lblTitel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitel.Location = New System.Drawing.Point(3, 0)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(94, 24)
        Me.lblTitel.TabIndex = 0
        Me.lblTitel.Text = "Titel:"
        Me.lblTitel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.AutoSize = True
        Me.lblBeschreibung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBeschreibung.Location = New System.Drawing.Point(3, 48)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(94, 242)
        Me.lblBeschreibung.TabIndex = 1
        Me.lblBeschreibung.Text = "Beschreibung:"
        Me.lblBeschreibung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 293)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Abbrechen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(103, 293)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Speichern"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtTitel
        '
        Me.txtTitel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTitel.Location = New System.Drawing.Point(103, 3)
        Me.txtTitel.Name = "txtTitel"
        Me.txtTitel.Size = New System.Drawing.Size(385, 20)
        Me.txtTitel.TabIndex = 4
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBeschreibung.Location = New System.Drawing.Point(103, 51)
        Me.txtBeschreibung.Multiline = True
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtBeschreibung.Size = New System.Drawing.Size(385, 236)
        Me.txtBeschreibung.TabIndex = 5
        '
        'lblDatum
        '
        Me.lblDatum.AutoSize = True
        Me.lblDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatum.Location = New System.Drawing.Point(3, 24)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(94, 24)
        Me.lblDatum.TabIndex = 6
        Me.lblDatum.Text = "Datum:"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpHistorieDatum
        '
        Me.dtpHistorieDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpHistorieDatum.Location = New System.Drawing.Point(103, 27)
        Me.dtpHistorieDatum.Name = "dtpHistorieDatum"
        Me.dtpHistorieDatum.Size = New System.Drawing.Size(200, 20)
        Me.dtpHistorieDatum.TabIndex = 7
        '
        'frmHistorieHinzu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(491, 322)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHistorieHinzu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Historie hinzufügen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtTitel As System.Windows.Forms.TextBox
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents dtpHistorieDatum As System.Windows.Forms.DateTimePicker
End Class
