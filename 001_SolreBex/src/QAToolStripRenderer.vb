' A custom toolbar painter with two jobs. It fills the strip background with a vertical gradient,
' and it draws a bordered gradient highlight behind the button under the mouse. The five public
' colours are read each time something is painted, so changing them takes effect on the next
' repaint.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class QAToolStripRenderer
    Inherits System.Windows.Forms.ToolStripRenderer
    Public bgColor1 As Color = Color.FromArgb(245, 245, 244)
    Public bgColor2 As Color = Color.FromArgb(212, 208, 208)
    Public itembgColor1 As Color = Color.FromArgb(252, 224, 109)
    Public itembgColor2 As Color = Color.FromArgb(253, 226, 172)
    Public itemBorderColor As Color = Color.FromArgb(207, 168, 75)

    Protected Overrides Sub Initialize(ByVal ts As System.Windows.Forms.ToolStrip)
        MyBase.Initialize(ts)
    End Sub


    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        ' The gradient is drawn only when the strip has no background image, so a user-set image
        ' is never covered.
        If e.ToolStrip.BackgroundImage Is Nothing Then
            Dim rec As Rectangle = e.AffectedBounds
            Dim b As Drawing2D.LinearGradientBrush
            b = New Drawing2D.LinearGradientBrush(rec, bgColor1, bgColor2, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(b, rec)
            b.Dispose()
        End If
        ' The base handler runs after the gradient, so any RenderToolStripBackground event
        ' handlers still run and can paint over it.
        MyBase.OnRenderToolStripBackground(e)
    End Sub


    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        ' The base call runs first, so the highlight below is painted on top of whatever the base
        ' draws.
        MyBase.OnRenderButtonBackground(e)

        Dim g As Graphics = e.Graphics
        Dim ts As ToolStrip = e.ToolStrip
        Dim tb As ToolStripButton = CType(e.Item, ToolStripButton)

        ' Only selected buttons that have an image get a highlight; text-only buttons keep the
        ' plain look.
        If e.Item.Selected AndAlso e.Item.Image IsNot Nothing Then
            ' The box is centred on the image, with slack above and below. With an item height of
            ' 25 and an image height of 16, (25-16)/2-3 = 1.5, which CInt rounds to 2, and the
            ' height is 20.
            Dim rec As Rectangle = New Rectangle(0, CInt((e.Item.Height - e.Item.Image.Size.Height) / 2 - 3), _
                                                 e.Item.Width - 3, _
                                                 e.Item.Image.Size.Height + 4)

            Dim b As Drawing2D.LinearGradientBrush
            b = New Drawing2D.LinearGradientBrush(rec, itembgColor1, itembgColor2, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(b, rec)
            b.Dispose()
            Dim bb As Brush = New SolidBrush(Me.itemBorderColor)
            Using p As New Pen(bb)
                g.DrawRectangle(p, rec)
            End Using
            bb.Dispose()

        End If

    End Sub

End Class
