' A toolbar that, when constructed, switches itself to manager render mode and then installs its
' own QAToolStripRenderer, giving it a gradient background and highlighted buttons.
Option Strict Off
Option Explicit On

Public Class QAToolBar
    Inherits ToolStrip

    Private mToolStripRenderer As QAToolStripRenderer

    Public Sub New()
        MyBase.New()
        mToolStripRenderer = New QAToolStripRenderer()
        Me.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.Renderer = mToolStripRenderer
    End Sub

End Class
