''' <summary>
''' Picture editor of an ImageBoundField: the picture above, a Load and a Clear button below. The
''' buttons show only when the control is editable.
''' </summary>
Public Class ucImageControl

    Public Property IsEditable() As Boolean
        Get
            Return ButtonsPanel.Visible
        End Get
        Set(ByVal value As Boolean)
            ButtonsPanel.Visible = value
        End Set
    End Property
End Class
