Option Explicit On
Option Strict On

Namespace Renderers
    ''' <summary>
    ''' Draws the MdiTabStrip and its tab list
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class TabStripRenderer
        Inherits ToolStripProfessionalRenderer

        ''' <summary>
        ''' The tab of the active window is drawn as the current one
        ''' </summary>
        Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
            Dim tab As MdiTab = TryCast(e.Item, MdiTab)
            If tab IsNot Nothing AndAlso tab.IsActive Then
                e.Graphics.FillRectangle(SystemBrushes.Window, 0, 0, tab.Width - 1, tab.Height)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, tab.Width - 1, tab.Height)
            Else
                MyBase.OnRenderButtonBackground(e)
            End If
        End Sub
    End Class
End Namespace
