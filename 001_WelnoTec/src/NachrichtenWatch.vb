Imports System.Runtime.InteropServices


Public Structure COPYDATASTRUCT
    Public dwData As IntPtr
    Public cbData As Integer
    Public lpData As IntPtr
End Structure


Public Class NachrichtenWatch
    Implements IMessageFilter


    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = frmLogin.WM_COPYDATA Then
            Dim s As String
            Dim cds As New COPYDATASTRUCT
            ' The field order of COPYDATASTRUCT must match the sender's layout read here.
            cds = Marshal.PtrToStructure(m.LParam, cds.GetType())
            If cds.cbData > 0 Then
                ' cbData counts bytes, two to a Unicode character.
                s = Marshal.PtrToStringUni(cds.lpData, cds.cbData \ 2)
                MsgBox(s)
            End If
            ' Returning True keeps WM_COPYDATA from being dispatched further.
            Return True
        End If
        Return False

    End Function

End Class
