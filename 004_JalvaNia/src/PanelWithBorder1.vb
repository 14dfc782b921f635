' Draws a two-pixel dotted border around a panel, but only when its background colour has one
' exact ARGB value. Each paint is passed on to the base panel's painting.
Imports System.Drawing.Drawing2D

Public Class PanelWithBorder1
    Inherits Panel
    Private dashValues() As Single = New Single() {1.0, 1.0, 1.0, 1.0}
    Private redPen As Pen
    Private yellowPen As Pen
    Private Inprocess As Boolean = False

    Private Sub PanelWithBorder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The base OnPaint below raises Paint again, which re-enters this handler. The flag
        ' alternates, so that nested call only clears it and returns, which stops endless
        ' recursion.
        If Inprocess Then
            Inprocess = False
            Exit Sub
        Else
            Inprocess = True
        End If

        If Me.BackColor = Color.FromArgb(CType(255, Byte), CType(250, Byte), CType(240, Byte)) Then
            ' The pen is black despite its name. Its dash pattern of ones gives one-pixel dashes
            ' and gaps. The second rectangle, offset by one pixel, widens the border to two
            ' pixels.
            e.Graphics.DrawRectangle(redPen, 0, 0, Me.Width - 2, Me.Height - 2)
            e.Graphics.DrawRectangle(redPen, 1, 1, Me.Width - 2, Me.Height - 2)
        End If
        MyBase.OnPaint(e)
    End Sub

    Public Sub New()
        MyBase.New()


        ' Creates pen, with dash array.
        '
        redPen = New Pen(Color.Black, 1)
        redPen.DashPattern = dashValues

    End Sub

End Class
