''' <summary>
''' Help banner shown at the top of a panel or dialog: an information mark and the text in HelpText.
''' </summary>
Public Class ucHelp

    Public Property HelpText() As String
        Get
            Return lblHelp.Text
        End Get
        Set(ByVal value As String)
            lblHelp.Text = value
        End Set
    End Property
End Class
