Option Explicit On
Option Strict On
Imports ValdaLor.MdiTabStrip.MenuItems

Namespace ContextMenus
    <System.ComponentModel.ToolboxItem(False)> _
    Friend Class TabListContextMenu
        Inherits ContextMenuStrip

        ''' <summary>
        ''' Creates a new TabListContextMenu instance
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub New()
            MyBase.New()
            Me.Renderer = New ValdaLor.MdiTabStrip.Renderers.TabStripRenderer
        End Sub

        ''' <summary>
        ''' Every time an item is added, simulate RadioButtonMenuItem behavior
        ''' </summary>
        ''' <param name="tsi">MdiTabMenuItem</param>
        ''' <remarks></remarks>
        Friend Sub CheckOnly(ByVal tsi As MdiTabMenuItem)
            ' Every item in this menu must be an MdiTabMenuItem, because this loop and the cast in
            ' OnItemAdded fail on any other item type.
            For Each item As MdiTabMenuItem In Me.Items
                item.Checked = False
            Next
            tsi.Checked = True
        End Sub

        Protected Overrides Sub OnItemAdded(ByVal e As System.Windows.Forms.ToolStripItemEventArgs)
            MyBase.OnItemAdded(e)
            ' Each newly added entry becomes the only checked one, so the most recently added
            ' window is always the checked entry.
            Me.CheckOnly(CType(e.Item, MdiTabMenuItem))
        End Sub
    End Class
End Namespace
