''' <summary>
''' Beschreibt ein einzelnes Kommandozeilenargument
''' </summary>
Public Class Kommandozeilenargument
    Private optionName As String
    Private optionValue As String

    ''' <summary>
    ''' Both arguments pass through CType to String, so an object that cannot be converted makes the
    ''' constructor throw.
    ''' </summary>
    Public Sub New(ByVal opName As Object, ByVal opVal As Object)
        optionName = CType(opName, String)
        optionValue = CType(opVal, String)
    End Sub

    Public Function getOpName() As String
        Return optionName
    End Function
    Public Function getOpVal() As String
        Return optionValue
    End Function

    ''' <summary>
    ''' Builds a new pair on each call from the name and value stored at construction.
    ''' </summary>
    Public Function getOpValPair() As KeyValuePair(Of String, String)
        Return New KeyValuePair(Of String, String)(optionName, optionValue)
    End Function
End Class
