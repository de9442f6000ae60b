' Menu item that stands for one MDI tab and answers questions about it by reading the tab passed
' to its constructor: the tab's form, whether it is active and whether it is visible. It also
' records mouse hover and repaints on each change, and wires the supplied click handler to its
' Click event.
Option Explicit On
Option Strict On
Namespace MenuItems
    Friend Class MdiTabMenuItem
        Inherits ToolStripMenuItem

        Private hovered As Boolean = False
        Private ownerTab As ValdaLor.MdiTabStrip.MdiTab

        Public Sub New(ByVal tab As ValdaLor.MdiTabStrip.MdiTab, ByVal clickHandler As EventHandler)
            MyBase.New()
            Me.ownerTab = tab
            AddHandler Click, clickHandler
        End Sub

        Public ReadOnly Property OwnerForm() As System.Windows.Forms.Form
            Get
                Return ownerTab.Form
            End Get
        End Property

        Public ReadOnly Property IsHovered() As Boolean
            Get
                Return hovered
            End Get
        End Property

        Public ReadOnly Property IsTabSelected() As Boolean
            Get
                Return ownerTab.IsActive
            End Get
        End Property

        Public ReadOnly Property IsTabVisible() As Boolean
            Get
                Return ownerTab.Visible
            End Get
        End Property

        Friend ReadOnly Property LoadTransparentImage() As Image
            Get
                ' The Type and name overload loads an embedded resource found by that type's
                ' namespace plus the file name; every read of this property builds a new bitmap.
                Dim image As New Bitmap(GetType(ValdaLor.MdiTabStrip.MdiTabStrip), "TabCross.gif")
                ' The colour of the pixel at (1,1) becomes the transparency key, so every pixel of
                ' that colour turns transparent.
                image.MakeTransparent(image.GetPixel(1, 1))
                Return image
            End Get
        End Property

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            ' The base handler runs first, then the flag is set and Invalidate forces a repaint so
            ' the hover change shows.
            hovered = True
            Me.Invalidate()
        End Sub
        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            hovered = False
            Me.Invalidate()
        End Sub

    End Class
End Namespace
