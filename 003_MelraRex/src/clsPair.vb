''' <summary>
''' Holds two public strings; paire below pairs ky with vl the same way.
''' </summary>
Public Class clsPair
    Public sVal1 As String
    Public sVal2 As String
End Class
Public Class paire
    Public ky As String
    Public vl As String
End Class
