''' <summary>
''' Pairs each display string with an integer value kept at the same position in a parallel list;
''' AddItem and Clear change both lists together so positions stay aligned. SelectedValue reads or
''' overwrites the value at the current position, while the shadowed SelectedIndex setter takes a
''' value rather than a position.
''' </summary>
Public Class UnboundComboBox
    Inherits ComboBox

    Private SpalteZumAnzeigen As String = ""

    Private ValueList As New List(Of Int32)

    Public Sub AddItem(Value As Int32, ItemString As String)
        Me.Items.Add(ItemString)
        ValueList.Add(Value)
    End Sub

    Public Property AnzeigeSpalte As String
        Get
            Return SpalteZumAnzeigen
        End Get
        Set(value As String)
            SpalteZumAnzeigen = value
        End Set
    End Property

    Public Property SelectedValue As Int32
        Get
            If MyBase.SelectedIndex <> -1 Then
                Return ValueList.Item(MyBase.SelectedIndex)
            End If
            ' With nothing selected, Nothing becomes 0 for Int32.
            Return Nothing
        End Get
        Set(value As Int32)
            If MyBase.SelectedIndex <> -1 Then
                If value > 0 Then
                    ValueList.Item(MyBase.SelectedIndex) = value
                Else
                    MyBase.SelectedIndex = -1
                End If
            Else
                MyBase.SelectedIndex = -1

            End If
        End Set
    End Property

    Public Shadows Property SelectedIndex As Int32
        Get
            Return MyBase.SelectedIndex
        End Get
        Set(value As Int32)
            If value <> -1 Then
                ' A value is mapped to its position: after AddItem(10, …) and AddItem(20, …),
                ' setting 20 selects position 1; an unknown value gives -1 and clears the
                ' selection.
                MyBase.SelectedIndex = ValueList.IndexOf(value)
            Else
                MyBase.SelectedIndex = value
            End If
        End Set
    End Property

    Public Sub Clear()
        Me.Items.Clear()
        ValueList.Clear()
    End Sub
End Class
