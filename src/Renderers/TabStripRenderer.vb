Option Explicit On
Option Strict On
Imports ValdaLor.MdiTabStrip.MenuItems

Namespace Renderers
    ''' <summary>
    ''' Draws the MdiTabStrip and its tab list
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class TabStripRenderer
        Inherits ToolStripProfessionalRenderer

        Private Const CrossSize As Integer = 9

        ''' <summary>
        ''' Where an item's close cross stands, at its right end, in the item's coordinates
        ''' </summary>
        Private Shared Function CrossBounds(ByVal item As ToolStripItem) As Rectangle
            Return New Rectangle(item.Width - CrossSize - 4, (item.Height - CrossSize) \ 2, CrossSize, CrossSize)
        End Function

        Friend Shared Function IsOverCross(ByVal item As ToolStripItem) As Boolean
            Dim pointer As Point = item.Owner.PointToClient(Cursor.Position)
            pointer.Offset(-item.Bounds.X, -item.Bounds.Y)
            Return CrossBounds(item).Contains(pointer)
        End Function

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

        ''' <summary>
        ''' A tab shows its close cross after its title, black while active and grey otherwise; a tab
        ''' list entry is drawn from its tab's state: bold for the active window, grey for a tab the
        ''' strip does not show, and with its cross while hovered
        ''' </summary>
        Protected Overrides Sub OnRenderItemText(ByVal e As ToolStripItemTextRenderEventArgs)
            Dim tab As MdiTab = TryCast(e.Item, MdiTab)
            Dim entry As MdiTabMenuItem = TryCast(e.Item, MdiTabMenuItem)
            If entry Is Nothing Then
                MyBase.OnRenderItemText(e)
                If tab IsNot Nothing Then e.Graphics.DrawImage(If(tab.IsActive, Localization.TabCross, Localization.TabCrossDisabled), CrossBounds(tab))
                Return
            End If
            If Not entry.IsTabVisible Then e.TextColor = SystemColors.GrayText
            Using font As New Font(e.TextFont, If(entry.IsTabSelected, FontStyle.Bold, e.TextFont.Style))
                e.TextFont = font
                MyBase.OnRenderItemText(e)
            End Using
            If entry.IsHovered Then
                Using cross As Image = entry.LoadTransparentImage
                    e.Graphics.DrawImage(cross, CrossBounds(entry))
                End Using
            End If
        End Sub
    End Class
End Namespace
