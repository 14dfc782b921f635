' Draws a two-pixel dotted red border while the panel's back color is one specific pink. A flag
' shared across Paint calls stops the handler from drawing twice when it forwards to the base
' OnPaint, which raises Paint again.
Imports System.Drawing.Drawing2D

Public Class PanelWithBorder : Inherits Panel

    Private dashValues As Single()
    Private redPen As Pen, yellowPen As Pen
    Private Inprocess As Boolean

    Private Sub PanelWithBorder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyClass.Paint
        ' The nested call from base OnPaint finds the flag set, clears it for the next repaint and
        ' returns.
        If Inprocess Then
            Inprocess = False
            Exit Sub
        End If
        Inprocess = True
        '#FDD9D5
        If Me.BackColor = Color.FromArgb(253, 217, 213) Then
            e.Graphics.DrawRectangle(redPen,
                                     0,
                                     0,
                                     Me.Width - 2,
                                     Me.Height - 2)
            ' This rectangle is shifted one pixel. At Width 100 the two rectangles span x 0 to 98
            ' and 1 to 99, which makes the border two pixels thick.
            e.Graphics.DrawRectangle(redPen,
                                     1,
                                     1,
                                     Me.Width - 2,
                                     Me.Height - 2)
        End If

        MyBase.OnPaint(e)
    End Sub

    Public Sub New()

        ' A dash and a gap of one pen width each give alternating single pixels.
        dashValues = New Single() {1, 1, 1, 1}
        Inprocess = False
        redPen = New Pen(Color.Red, 1)
        redPen.DashPattern = dashValues
    End Sub

End Class
