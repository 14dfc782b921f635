''' <summary>
''' Editor of a LinkBoundField: the link's text and a button that browses for a file or folder.
''' </summary>
Public Class ucLinkControl

End Class
