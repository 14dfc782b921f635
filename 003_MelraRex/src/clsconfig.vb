''' <summary>
''' Holds configuration values; the decimal separator defaults to a comma.
''' </summary>
Public Class clsConfig
    Public DecimalChar As String = ","

End Class
