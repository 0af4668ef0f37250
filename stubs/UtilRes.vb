' Stand-ins for the web-page editor's controls (LMUtilRes11): a separator line and a path box.
Namespace LMUtilRes11

    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
            e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, 1, Width, 1)
        End Sub
    End Class

    Public Class LMPathBox
        Inherits TextBox
    End Class

End Namespace
