''' <summary>
''' The licence of the current project (clsProject.olicense). No key is ever made, so the licence
''' is a trial and every trial limit applies: imports read 10 rows, and reports cut their columns
''' and carry the watermark.
''' </summary>
Public Class LicenseManager
    Public ReadOnly Property LicenseIsTrial() As Boolean
        Get
            Return True
        End Get
    End Property
End Class
