''' <summary>
''' Each test runs the strip on real forms. Host shows an MDI parent carrying the strip, with one
''' child per title, and the test then acts through those windows, the tabs or the tab list. It
''' checks the tabs, the tab list entries and the raised events. Children are activated in the order
''' they are shown, so the last title is the active window. Cross clicks depend on the real pointer
''' position, which ClickCross sets before clicking.
''' </summary>
Public Class MdiTabStripTests
    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so each test gets its own strip.
    ''' </summary>
    Private ReadOnly strip As New MdiTabStrip

    ''' <summary>
    ''' Shows an MDI parent form hosting the strip, with a child window for each title
    ''' </summary>
    Private Function Host(ParamArray titles() As String) As Form
        Dim parent As New Form With {.IsMdiContainer = True}
        parent.Controls.Add(strip)
        parent.Show()
        For Each title As String In titles
            Dim child As New Form With {.Text = title, .MdiParent = parent}
            child.Show()
        Next
        ' Lets pending window messages run, so activation has added the tabs before the caller
        ' checks them.
        Application.DoEvents()
        Return parent
    End Function

    Private Function Tab(ByVal index As Integer) As MdiTab
        Return CType(strip.Items(index), MdiTab)
    End Function

    Private Shared Function Texts(ByVal items As ToolStripItemCollection) As IEnumerable(Of String)
        Return items.Cast(Of ToolStripItem).Select(Function(item) item.Text)
    End Function

    ''' <summary>
    ''' Places the pointer on the item's close cross, at its right end, and clicks the item
    ''' </summary>
    Private Shared Sub ClickCross(ByVal item As ToolStripItem)
        ' Right - 8 falls inside the cross, which spans Width - 13 to Width - 4. For an 80-pixel
        ' tab that is x 67 to 75, and the point is at 72. The point is at half height, which is
        ' also the cross's centre row.
        Cursor.Position = item.Owner.PointToScreen(New Point(item.Bounds.Right - 8, item.Bounds.Top + item.Height \ 2))
        item.PerformClick()
    End Sub

    <Fact>
    Public Sub TabsFollowTheChildWindows()
        Dim added As New List(Of String), removed As New List(Of MdiTab)
        AddHandler strip.MdiTabAdded, Sub(s, e) added.Add(e.MdiTab.Text)
        AddHandler strip.MdiTabRemoved, Sub(s, e) removed.Add(e.MdiTab)
        Using parent As Form = Host("One", "Two")
            ' Tabs are added in the order the windows are first activated.
            Assert.Equal({"One", "Two"}, added)
            Assert.Equal({"One", "Two"}, Texts(strip.Items))
            Assert.True(Tab(1).IsActive)
            Assert.False(Tab(0).IsActive)
            Dim closed As MdiTab = Tab(1)
            closed.Form.Close()
            Application.DoEvents()
            ' Closing the window raises FormClosed, and that removes its tab and raises
            ' MdiTabRemoved once.
            Assert.Equal({closed}, removed)
            Assert.Equal(1, strip.Items.Count)
            ' With Two closed, the parent activates the remaining window.
            Assert.Same(parent.ActiveMdiChild, Tab(0).Form)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingATabActivatesItsWindow()
        Dim clicked As MdiTab = Nothing
        AddHandler strip.MdiTabClicked, Sub(s, e) clicked = e.ClickedTab
        Using parent As Form = Host("One", "Two")
            Tab(0).PerformClick()
            Assert.Same(Tab(0), clicked)
            Assert.Same(Tab(0).Form, parent.ActiveMdiChild)
            Assert.True(Tab(0).IsActive)
        End Using
    End Sub

    <Fact>
    Public Sub TabCrossClosesTheActiveWindowAndActivatesAnother()
        Dim removed As MdiTab = Nothing
        AddHandler strip.MdiTabRemoved, Sub(s, e) removed = e.MdiTab
        Using parent As Form = Host("One", "Two")
            ' One is not active, so this click on its cross activates it instead of closing it.
            ClickCross(Tab(0))
            Assert.Same(Tab(0).Form, parent.ActiveMdiChild)
            Assert.Null(removed)
            Dim active As MdiTab = Tab(0)
            ' The same cross on the now active tab closes its window.
            ClickCross(active)
            Assert.Same(active, removed)
            Assert.Equal({"Two"}, Texts(strip.Items))
            ' The tab list entry goes at the same index as the tab.
            Assert.Equal({"Two"}, Texts(strip.ContextMenuStrip.Items))
        End Using
    End Sub

    <Fact>
    Public Sub TabListEntriesFollowTheWindows()
        Using parent As Form = Host("One", "Two", "Three")
            Dim list As ContextMenuStrip = strip.ContextMenuStrip
            Assert.Equal({"One", "Two", "Three"}, Texts(list.Items))
            ' Only the entry of the active window, the last one shown, is checked.
            Assert.Equal({False, False, True}, list.Items.Cast(Of ToolStripMenuItem).Select(Function(item) item.Checked))
            ' Moves the pointer away from every entry's cross, so the click activates the window
            ' instead of closing it.
            Cursor.Position = Point.Empty
            list.Items(0).PerformClick()
            Assert.Same(Tab(0).Form, parent.ActiveMdiChild)
            Assert.Equal({True, False, False}, list.Items.Cast(Of ToolStripMenuItem).Select(Function(item) item.Checked))
            Tab(1).Form.Close()
            ' Closing a middle window removes the entry at its own index and leaves the order of
            ' the others unchanged.
            Assert.Equal({"One", "Three"}, Texts(list.Items))
        End Using
    End Sub

    <Fact>
    Public Sub TabListDrawsEntriesFromTheirTabsAndTheirCrossCloses()
        Using parent As Form = Host("One", "Two"), g As Graphics = parent.CreateGraphics()
            Dim list As ContextMenuStrip = strip.ContextMenuStrip
            ' Hiding tab One makes its entry draw grey. The text args are passed straight to the
            ' renderer, and the color and font it sets are read back afterwards.
            Tab(0).Visible = False
            Dim hidden As New ToolStripItemTextRenderEventArgs(g, list.Items(0), "One", Rectangle.Empty, Color.Black, list.Font, TextFormatFlags.Left)
            Dim active As New ToolStripItemTextRenderEventArgs(g, list.Items(1), "Two", Rectangle.Empty, Color.Black, list.Font, TextFormatFlags.Left)
            list.Renderer.DrawItemText(hidden)
            list.Renderer.DrawItemText(active)
            Assert.Equal({SystemColors.GrayText, Color.Black}, {hidden.TextColor, active.TextColor})
            Assert.Equal({False, True}, {hidden.TextFont.Bold, active.TextFont.Bold})

            ' The list is shown so that its entries have screen positions for ClickCross.
            list.Show(strip, Point.Empty)
            ClickCross(list.Items(1))
            Assert.Equal({"One"}, Texts(list.Items))
            Assert.Equal({"One"}, Texts(strip.Items))
        End Using
    End Sub
End Class
