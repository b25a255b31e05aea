' Stand-in for a part of Windows Forms that Mono lacks: Mono's ToolStripSystemRenderer draws no
' check marks, so the Options menu would not show the chosen language and run mode. This draws them.
Partial Class Form1
  Private Sub UseRendererWithChecks(sender As Object, e As System.EventArgs) Handles MyBase.Load
    mnuConfig.Renderer = New SystemRendererWithChecks()
  End Sub

  Private Class SystemRendererWithChecks
    Inherits ToolStripSystemRenderer

    Protected Overrides Sub OnRenderItemCheck(e As ToolStripItemImageRenderEventArgs)
      ControlPaint.DrawMenuGlyph(e.Graphics, e.ImageRectangle, MenuGlyph.Checkmark)
    End Sub
  End Class
End Class
