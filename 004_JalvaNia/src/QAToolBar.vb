' Draws a quick access toolbar with gradient fills. QAToolBar gives itself a single
' QAToolStripRenderer instance. That renderer paints the strip background as a vertical gradient
' from bgColor1 to bgColor2. It also paints a bordered gradient band behind a selected item that
' has an image. The color fields are public and are read on every paint, so a change shows on the
' next repaint.
Imports System.Drawing.Drawing2D

''' <summary>
''' Quick Access toolbar
''' </summary>
Public Class QAToolStripRenderer
    Inherits ToolStripRenderer

#Region "Theme"

    ''' <summary>
    ''' The strip gradient runs from bgColor1 at the top to bgColor2 at the bottom. The item colors
    ''' below are used only for the selected-item highlight.
    ''' </summary>
    Public bgColor1 As Color = Color.FromArgb(245, 245, 244)
    Public bgColor2 As Color = Color.FromArgb(212, 208, 208)
    Public itembgColor1 As Color = Color.FromArgb(252, 224, 109)
    Public itembgColor2 As Color = Color.FromArgb(253, 226, 172)
    Public itemBorderColor As Color = Color.FromArgb(207, 168, 75)

#End Region

#Region "Initialization"

    Protected Overrides Sub Initialize(ByVal ts As ToolStrip)
        MyBase.Initialize(ts)
    End Sub

#End Region

#Region "Rendering"

    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)

        ' A background image set on the strip takes precedence, so the gradient is painted only
        ' when none is set.
        If e.ToolStrip.BackgroundImage Is Nothing Then
            Dim r As Rectangle = e.AffectedBounds
            Dim lgBrush As New LinearGradientBrush(r, bgColor1, bgColor2, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(lgBrush, r)
            lgBrush.Dispose()
        End If


        MyBase.OnRenderToolStripBackground(e)

    End Sub

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        ' The base background is drawn first so that the highlight painted below lies on top of
        ' it.
        MyBase.OnRenderButtonBackground(e)

        Dim g As Graphics = e.Graphics
        Dim ts As ToolStrip = e.ToolStrip
        Dim mnuBtn As ToolStripButton = e.Item

        ' The highlight is sized from the item's image, so only a selected item with one is
        ' highlighted. For item height 22 and image 16: top = (22-16)/2-3 = 0, band height 20,
        ' width = item width - 3.
        If e.Item.Selected AndAlso e.Item.Image IsNot Nothing Then
            Dim r As New Rectangle(0, CInt((e.Item.Height - e.Item.Image.Size.Height) / 2 - 3), e.Item.Width - 3, e.Item.Image.Size.Height + 4)
            Dim sBrush As Brush

            'rendering the "selected" state
            Dim lgBrush As New LinearGradientBrush(r, itembgColor1, itembgColor2, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(lgBrush, r)
            lgBrush.Dispose()

            sBrush = New SolidBrush(itemBorderColor)
            Using borderPen As New Pen(sBrush)
                g.DrawRectangle(borderPen, r)
            End Using
            sBrush.Dispose()
        End If

    End Sub

#End Region

End Class

Public Class QAToolBar
    Inherits ToolStrip

    Private mToolStripRenderer As New QAToolStripRenderer

    Public Sub New()
        MyBase.New()

        ' Assigning Renderer on the next line switches the strip to that custom renderer, so this
        ' mode setting holds only until then.
        Me.RenderMode = ToolStripRenderMode.ManagerRenderMode
        Me.Renderer = mToolStripRenderer
    End Sub

End Class
