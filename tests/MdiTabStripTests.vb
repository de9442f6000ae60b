Public Class MdiTabStripTests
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
        Application.DoEvents()
        Return parent
    End Function

    Private Function Tab(ByVal index As Integer) As MdiTab
        Return CType(strip.Items(index), MdiTab)
    End Function

    <Fact>
    Public Sub TabsFollowTheChildWindows()
        Dim added As New List(Of String), removed As New List(Of MdiTab)
        AddHandler strip.MdiTabAdded, Sub(s, e) added.Add(e.MdiTab.Text)
        AddHandler strip.MdiTabRemoved, Sub(s, e) removed.Add(e.MdiTab)
        Using parent As Form = Host("One", "Two")
            Assert.Equal({"One", "Two"}, added)
            Assert.Equal({"One", "Two"}, strip.Items.Cast(Of ToolStripItem).Select(Function(t) t.Text))
            Assert.True(Tab(1).IsActive)
            Assert.False(Tab(0).IsActive)
            Dim closed As MdiTab = Tab(1)
            closed.Form.Close()
            Application.DoEvents()
            Assert.Equal({closed}, removed)
            Assert.Equal(1, strip.Items.Count)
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
End Class
