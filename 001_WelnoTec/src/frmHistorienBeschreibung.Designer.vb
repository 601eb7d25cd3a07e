<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistorienBeschreibung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHistorienBeschreibung))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBeschreibungWert = New System.Windows.Forms.TextBox()
        Me.lblDatumTitel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDatumWert = New System.Windows.Forms.Label()
        Me.panSchliessenButton = New System.Windows.Forms.Panel()
        Me.btnSchliessen = New System.Windows.Forms.Button()
        Me.btnDruck = New System.Windows.Forms.Button()
        Me.btnHistorieSpeichern = New System.Windows.Forms.Button()
        Me.txtTitelWert = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panSchliessenButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtBeschreibungWert, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDatumTitel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDatumWert, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.panSchliessenButton, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTitelWert, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(592, 573)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'txtBeschreibungWert
        '
        Me.txtBeschreibungWert.AcceptsReturn = True
        Me.txtBeschreibungWert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBeschreibungWert.Location = New System.Drawing.Point(103, 50)
        Me.txtBeschreibungWert.Multiline = True
        Me.txtBeschreibungWert.Name = "txtBeschreibungWert"
        Me.txtBeschreibungWert.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBeschreibungWert.Size = New System.Drawing.Size(486, 484)
        Me.txtBeschreibungWert.TabIndex = 8
        '
        'lblDatumTitel
        '
        Me.lblDatumTitel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatumTitel.Location = New System.Drawing.Point(3, 0)
        Me.lblDatumTitel.Name = "lblDatumTitel"
        Me.lblDatumTitel.Size = New System.Drawing.Size(94, 20)
        Me.lblDatumTitel.TabIndex = 0
        Me.lblDatumTitel.Text = "Datum:"
        Me.lblDatumTitel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Titel:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(3, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 490)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Beschreibung:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDatumWert
        '
        Me.lblDatumWert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatumWert.Location = New System.Drawing.Point(103, 0)
        Me.lblDatumWert.Name = "lblDatumWert"
        Me.lblDatumWert.Size = New System.Drawing.Size(486, 20)
        Me.lblDatumWert.TabIndex = 3
        '
        'panSchliessenButton
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.panSchliessenButton, 2)
        Me.panSchliessenButton.Controls.Add(Me.btnSchliessen)
        Me.panSchliessenButton.Controls.Add(Me.btnDruck)
        Me.panSchliessenButton.Controls.Add(Me.btnHistorieSpeichern)
        Me.panSchliessenButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSchliessenButton.Location = New System.Drawing.Point(3, 540)
        Me.panSchliessenButton.Name = "panSchliessenButton"
        Me.panSchliessenButton.Size = New System.Drawing.Size(586, 30)
        Me.panSchliessenButton.TabIndex = 6
        '
        'btnSchliessen
        '
        Me.btnSchliessen.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSchliessen.Location = New System.Drawing.Point(199, 0)
        Me.btnSchliessen.Margin = New System.Windows.Forms.Padding(6)
        Me.btnSchliessen.Name = "btnSchliessen"
        Me.btnSchliessen.Size = New System.Drawing.Size(75, 30)
        Me.btnSchliessen.TabIndex = 0
        Me.btnSchliessen.Text = "Schließen"
        Me.btnSchliessen.UseVisualStyleBackColor = True
        '
        'btnDruck
        '
        Me.btnDruck.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDruck.Location = New System.Drawing.Point(124, 0)
        Me.btnDruck.Name = "btnDruck"
        Me.btnDruck.Size = New System.Drawing.Size(75, 30)
        Me.btnDruck.TabIndex = 2
        Me.btnDruck.Text = "Drucken"
        Me.btnDruck.UseVisualStyleBackColor = True
        '
        'btnHistorieSpeichern
        '
        Me.btnHistorieSpeichern.AutoSize = True
        Me.btnHistorieSpeichern.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnHistorieSpeichern.Location = New System.Drawing.Point(0, 0)
        Me.btnHistorieSpeichern.Name = "btnHistorieSpeichern"
        Me.btnHistorieSpeichern.Size = New System.Drawing.Size(124, 30)
        Me.btnHistorieSpeichern.TabIndex = 1
        Me.btnHistorieSpeichern.Text = "Änderungen speichern"
        Me.btnHistorieSpeichern.UseVisualStyleBackColor = True
        '
        'txtTitelWert
        '
        Me.txtTitelWert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTitelWert.Location = New System.Drawing.Point(103, 23)
        Me.txtTitelWert.Name = "txtTitelWert"
        Me.txtTitelWert.Size = New System.Drawing.Size(486, 20)
        Me.txtTitelWert.TabIndex = 9
        '
        'frmHistorienBeschreibung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 573)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHistorienBeschreibung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Historie"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.panSchliessenButton.ResumeLayout(False)
        Me.panSchliessenButton.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDatumTitel As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDatumWert As System.Windows.Forms.Label
    Friend WithEvents panSchliessenButton As System.Windows.Forms.Panel
    Friend WithEvents btnSchliessen As System.Windows.Forms.Button
    Friend WithEvents txtBeschreibungWert As System.Windows.Forms.TextBox
    Friend WithEvents btnHistorieSpeichern As System.Windows.Forms.Button
    Friend WithEvents txtTitelWert As System.Windows.Forms.TextBox
    Friend WithEvents btnDruck As System.Windows.Forms.Button
End Class
