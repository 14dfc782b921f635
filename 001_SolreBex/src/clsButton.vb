' Builds a button on top of clsPanel from an optional left, right and middle picture plus a text
' label, and turns clicks on them into three events. The image and text properties only record
' settings. CreateControl must be called afterwards to position the pieces against _Panel's size
' and to add the label. The stored image widths also act as flags: a width of zero means there is
' no picture, so CreateControl skips placing it.
Imports MelraRex
Public Class clsButton
    Inherits clsPanel

    ''' <summary>
    ''' Widths are captured when each image is set and are zero when there is no image.
    ''' CreateControl uses them both for layout and to decide which pictures exist.
    ''' </summary>
    Private _LeftImageW As Integer = 0
    Private _RightImageW As Integer = 0
    Private _MiddleImageW As Integer = 0
    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow each new PictureBox the image setters
    ''' create, so clicks keep raising events after an image is replaced.
    ''' </summary>
    Private WithEvents _LeftImage As PictureBox
    Private WithEvents _RightImage As PictureBox
    Private WithEvents _MiddleImage As PictureBox
    Private WithEvents _Label As New Label
    Private _LeftPadding As Integer
    Private _TopPadding As Integer = 0

    Event ButtonLeftClick()
    Event ButtonRightClick()
    Event ButtonMiddleClick()

    Sub Image1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _LeftImage.Click
        RaiseEvent ButtonLeftClick()
    End Sub

    Sub Image2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _RightImage.Click
        RaiseEvent ButtonRightClick()
    End Sub

    Sub Image3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MiddleImage.Click
        RaiseEvent ButtonMiddleClick()
    End Sub

    ''' <summary>
    ''' Clicks on the text count as a middle click, the same as clicks on the middle picture.
    ''' </summary>
    Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Label.Click
        RaiseEvent ButtonMiddleClick()
    End Sub

    Public Property LeftImage() As Image
        Get
            If _LeftImage Is Nothing Then Return Nothing
            Return _LeftImage.Image
        End Get
        Set(ByVal Value As Image)
            ' The previous picture is removed from Controls before a new one is built, so repeated
            ' sets do not stack pictures.
            If Not _LeftImage Is Nothing Then
                Controls.Remove(_LeftImage)
                _LeftImage = Nothing
            End If
            If Not Value Is Nothing Then
                _LeftImage = New PictureBox
                _LeftImage.Image = Value
                ' AutoSize makes the box match the image, so the width read next is the image
                ' width.
                _LeftImage.SizeMode = PictureBoxSizeMode.AutoSize
                _LeftImageW = _LeftImage.Width
                Controls.Add(_LeftImage)
            Else
                _LeftImageW = 0
            End If

        End Set
    End Property

    Public Property RightImage() As Image
        Get
            If _RightImage Is Nothing Then Return Nothing
            Return _RightImage.Image
        End Get
        Set(ByVal Value As Image)
            If Not _RightImage Is Nothing Then
                Controls.Remove(_RightImage)
                _RightImage = Nothing
            End If
            If Not Value Is Nothing Then
                _RightImage = New PictureBox
                _RightImage.Image = Value
                _RightImage.SizeMode = PictureBoxSizeMode.AutoSize
                _RightImageW = _RightImage.Width
                Controls.Add(_RightImage)
            Else
                _RightImageW = 0
            End If

        End Set
    End Property

    Public Property MiddleImage() As Image
        Get
            If _MiddleImage Is Nothing Then Return Nothing
            Return _MiddleImage.Image
        End Get
        Set(ByVal Value As Image)
            If Not _MiddleImage Is Nothing Then
                Controls.Remove(_MiddleImage)
                _MiddleImage = Nothing
            End If
            If Not Value Is Nothing Then
                _MiddleImage = New PictureBox
                _MiddleImage.Image = Value
                _MiddleImage.SizeMode = PictureBoxSizeMode.AutoSize
                _MiddleImageW = _MiddleImage.Width
                Controls.Add(_MiddleImage)
            Else
                _MiddleImageW = 0
            End If

        End Set
    End Property

    Public Property Font() As System.Drawing.Font
        Get
            Return _Label.Font
        End Get

        Set(ByVal value As System.Drawing.Font)
            ' Nothing is ignored, and the label keeps its current font.
            If Not value Is Nothing Then
                _Label.Font = value
            End If

        End Set
    End Property

    Public Property ForeColot() As System.Drawing.Color
        Get
            Return _Label.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)

            _Label.ForeColor = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return _Label.Text
        End Get
        Set(ByVal value As String)

            _Label.Text = value
        End Set
    End Property

    Public Property LeftPadding() As Integer
        Get
            Return _LeftPadding
        End Get
        Set(ByVal value As Integer)

            _LeftPadding = value
        End Set
    End Property

    Public Property TopPadding() As Integer
        Get
            Return _TopPadding
        End Get
        Set(ByVal value As Integer)

            _TopPadding = value
        End Set
    End Property

    ''' <summary>
    ''' Call this after the images, paddings and panel size are final. Positions are computed once
    ''' here and are not updated later.
    ''' </summary>
    Public Sub CreateControl()

        If _LeftImageW <> 0 Then _LeftImage.Location = New Point(0, 0)
        If _RightImageW <> 0 Then _RightImage.Location = New Point(_Panel.Width - _RightImage.Width, 0)
        ' The middle picture sits 10 pixels right of the left picture and is centred vertically.
        ' With a 41-pixel panel and a 20-pixel image, (41 - 20) / 2 = 10.5, which is rounded to
        ' even on conversion, giving y = 10.
        If _MiddleImageW <> 0 Then _MiddleImage.Location = New Point(_LeftImageW + 10, (_Panel.Height - _MiddleImage.Height) / 2)

        _Label.Location = New Point(_LeftImageW + _LeftPadding, _TopPadding)
        _Label.BackColor = Color.Transparent
        ' The label spans the gap between the side pictures, e.g. 200 - 30 - 30 = 140 pixels.
        ' LeftPadding shifts it right without shrinking it.
        _Label.Width = _Panel.Width - _LeftImageW - _RightImageW
        _Label.TextAlign = ContentAlignment.MiddleCenter
        ' The height follows the font so a single line of text fits.
        _Label.Height = _Label.Font.Height


        Controls.Add(_Label)

    End Sub
End Class
