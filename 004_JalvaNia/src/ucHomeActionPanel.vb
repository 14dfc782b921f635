''' <summary>
''' One tile of the start page: a title, a short description and a button. A click on the button
''' or anywhere on the tile raises HomeActionSelected.
''' </summary>
Public Class ucHomeActionPanel
    Inherits System.Windows.Forms.UserControl

    Public Event HomeActionSelected()

    Friend WithEvents lblTitle As New Label
    Friend WithEvents lblDescription As New Label
    Friend WithEvents btnAction As New Button

    Public Sub New()
        Me.SuspendLayout()
        lblTitle.AutoSize = False
        lblTitle.Font = New Font("Tahoma", 11.0!, FontStyle.Bold)
        lblTitle.ForeColor = Color.FromArgb(30, 57, 91)
        lblTitle.BackColor = Color.Transparent
        lblTitle.Location = New Point(8, 6)
        lblTitle.Size = New Size(384, 22)
        lblTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        lblDescription.AutoSize = False
        lblDescription.Font = New Font("Tahoma", 8.25!)
        lblDescription.BackColor = Color.Transparent
        lblDescription.Location = New Point(8, 30)
        lblDescription.Size = New Size(264, 62)
        lblDescription.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        btnAction.Location = New Point(280, 40)
        btnAction.Size = New Size(112, 30)
        btnAction.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnAction.TextImageRelation = TextImageRelation.ImageBeforeText
        btnAction.Cursor = Cursors.Hand

        Controls.Add(lblTitle)
        Controls.Add(lblDescription)
        Controls.Add(btnAction)
        BackColor = Color.White
        Size = New Size(400, 100)
        Me.ResumeLayout(False)
    End Sub

    Public Property Title() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal value As String)
            lblDescription.Text = value
        End Set
    End Property

    Public Property ButtonText() As String
        Get
            Return btnAction.Text
        End Get
        Set(ByVal value As String)
            btnAction.Text = value
        End Set
    End Property

    Public Property ButtonImage() As Image
        Get
            Return btnAction.Image
        End Get
        Set(ByVal value As Image)
            btnAction.Image = value
        End Set
    End Property

    Private Sub Tile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, lblTitle.Click, lblDescription.Click, btnAction.Click
        RaiseEvent HomeActionSelected()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using p As New Pen(Color.FromArgb(190, 200, 215))
            e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
        End Using
    End Sub
End Class
