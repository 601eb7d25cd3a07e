' Stand-in for the FastReport reporting library, which no registry here serves. It is not a
' report engine: Load reads the report file, RegisterData keeps the DataSet, and Show and Design
' open one window that lists the registered data table by table, so a user sees what the report
' would print.
Imports System.Data
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace FastReport
    Public Class Report
        Private Datei As String
        Private Daten As DataSet

        ''' <summary>Reads the report file; a missing or broken file throws.</summary>
        Public Sub Load(ByVal fileName As String)
            XDocument.Load(fileName)
            Datei = fileName
        End Sub

        Public Sub RegisterData(ByVal data As DataSet)
            Daten = data
        End Sub

        ''' <summary>The preview: the registered data, one tab per table.</summary>
        Public Sub Show()
            Fenster("Vorschau").Show()
        End Sub

        ''' <summary>The designer: the same window, titled as the designer.</summary>
        Public Sub Design()
            Fenster("Designer").Show()
        End Sub

        Private Function Fenster(ByVal Art As String) As Form
            Dim f As New Form With {.Text = Art & " - " & Datei, .Width = 800, .Height = 500, .Tag = Daten}
            Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
            If Daten IsNot Nothing Then
                For Each t As DataTable In Daten.Tables
                    Dim seite As New TabPage(t.TableName & " (" & t.Rows.Count & ")")
                    seite.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .DataSource = t, .ReadOnly = True, .AllowUserToAddRows = False})
                    tabs.TabPages.Add(seite)
                Next
            End If
            f.Controls.Add(tabs)
            Return f
        End Function
    End Class
End Namespace
