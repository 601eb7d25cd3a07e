Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

' Test helper: runs every test's window work on one thread, as the programs do (their default
' form instances belong to it), and answers the modal windows that the forms open: a MsgBox is
' closed with the next queued answer (OK if none) and its text kept; another dialog runs the
' script that the test queued for its type.
Public Module Ui
    Private ReadOnly Arbeit As New BlockingCollection(Of Action)
    Private Faden As Thread
    Private ReadOnly Skripte As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly InArbeit As New HashSet(Of Form)
    Public ReadOnly Meldungen As New List(Of String)
    Public ReadOnly Antworten As New Queue(Of DialogResult)

    Public Sub Run(body As Action)
        If Faden Is Nothing Then
            Faden = New Thread(AddressOf Schleife) With {.IsBackground = True}
            Faden.SetApartmentState(ApartmentState.STA)
            Faden.Start()
        End If
        Dim fehler As ExceptionDispatchInfo = Nothing
        Dim fertig As New ManualResetEventSlim
        Arbeit.Add(Sub()
                       Meldungen.Clear() : Antworten.Clear() : Skripte.Clear()
                       Try
                           body()
                       Catch ex As Exception
                           fehler = ExceptionDispatchInfo.Capture(ex)
                       Finally
                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                               f.Dispose()
                           Next
                           fertig.Set()
                       End Try
                   End Sub)
        If Not fertig.Wait(120000) Then Throw New TimeoutException("UI work did not finish")
        If fehler IsNot Nothing Then fehler.Throw()
    End Sub

    ''' <summary>The script for the next modal window of type T.</summary>
    Public Sub Dialog(Of T As Form)(skript As Action(Of T))
        Skripte.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) skript(CType(f, T))))
    End Sub

    ''' <summary>Lets the forms' queued messages and timers run.</summary>
    Public Sub Warte(Optional ms As Integer = 300)
        Dim ende As DateTime = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < ende
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Raises the control's KeyDown, as a key press does.</summary>
    Public Sub Taste(c As Control, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
    End Sub

    ''' <summary>The text box whose Tag is the given title.</summary>
    Public Function Feld(f As Control, tag As String) As TextBox
        For Each c As Control In f.Controls
            If TypeOf c Is TextBox AndAlso CStr(c.Tag) = tag Then Return CType(c, TextBox)
            Dim t As TextBox = Feld(c, tag)
            If t IsNot Nothing Then Return t
        Next
        Return Nothing
    End Function

    Public Function Offen(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
    End Function

    Private Sub Schleife()
        AddHandler Application.ThreadException, Sub(s, e) Meldungen.Add("Ausnahme: " & e.Exception.ToString())
        Dim uhr As New Windows.Forms.Timer With {.Interval = 30}
        AddHandler uhr.Tick, AddressOf Pruefe
        uhr.Start()
        For Each a As Action In Arbeit.GetConsumingEnumerable()
            a()
        Next
    End Sub

    Private Sub Pruefe(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal OrElse InArbeit.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Meldungen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Antworten.Count > 0, Antworten.Dequeue(), DialogResult.OK)
                Continue For
            End If
            Dim i As Integer = Skripte.FindIndex(Function(s) s.Key Is f.GetType())
            If i < 0 Then Continue For
            Dim skript As Action(Of Form) = Skripte(i).Value
            Skripte.RemoveAt(i)
            InArbeit.Add(f)
            Try
                skript(f)
            Finally
                InArbeit.Remove(f)
            End Try
        Next
    End Sub
End Module
