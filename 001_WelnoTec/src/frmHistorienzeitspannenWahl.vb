''' <summary>
''' Form whose inherited Show is replaced by an empty private method.
''' </summary>
Public Class frmHistorienzeitspannenWahl
    Private Overloads Sub Show()

    End Sub
End Class
