''' <summary>
''' Read-only view of a LinkBoundField: the link as a LinkLabel that wraps within the control.
''' </summary>
Public Class ucLinkViewControl

End Class
