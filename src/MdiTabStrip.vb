Option Explicit On
Option Strict On

''' <summary>
''' A ToolStrip, hosted by an MDI parent form, that shows a tab for each open MDI child window
''' </summary>
''' <remarks></remarks>
Public Class MdiTabStrip
    Inherits ToolStrip

    Public Event MdiTabAdded As EventHandler(Of MdiTabStripTabEventArgs)
    Public Event MdiTabRemoved As EventHandler(Of MdiTabStripTabEventArgs)
    Public Event MdiTabClicked As EventHandler(Of MdiTabStripTabClickedEventArgs)

    Private mdiParent As Form
    Private tabList As New ContextMenus.TabListContextMenu

    Public Sub New()
        MyBase.New()
        Me.Dock = DockStyle.Top
        Me.GripStyle = ToolStripGripStyle.Hidden
        Me.Renderer = New Renderers.TabStripRenderer
        Me.ContextMenuStrip = tabList
    End Sub

    ''' <summary>
    ''' Follows the MDI children of the form that hosts the strip
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If mdiParent IsNot Nothing Then RemoveHandler mdiParent.MdiChildActivate, AddressOf MdiChildActivated
        mdiParent = Me.FindForm()
        If mdiParent IsNot Nothing Then AddHandler mdiParent.MdiChildActivate, AddressOf MdiChildActivated
    End Sub

    ''' <summary>
    ''' A child that is activated for the first time gets its tab; the active tab is redrawn
    ''' </summary>
    Private Sub MdiChildActivated(ByVal sender As Object, ByVal e As EventArgs)
        Dim child As Form = mdiParent.ActiveMdiChild
        If child IsNot Nothing AndAlso FindTab(child) Is Nothing Then
            Dim tab As New MdiTab(child)
            AddHandler tab.Click, AddressOf TabClicked
            AddHandler child.FormClosed, AddressOf MdiChildClosed
            Me.Items.Add(tab)
            tabList.Items.Add(New MenuItems.MdiTabMenuItem(tab, AddressOf TabListItemClicked) With {.Text = child.Text})
            RaiseEvent MdiTabAdded(Me, New MdiTabStripTabEventArgs(tab))
        End If
        Me.Invalidate()
    End Sub

    Private Sub MdiChildClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim tab As MdiTab = FindTab(CType(sender, Form))
        ' The tab list holds an entry for each tab, in the same order
        tabList.Items.RemoveAt(Me.Items.IndexOf(tab))
        Me.Items.Remove(tab)
        RaiseEvent MdiTabRemoved(Me, New MdiTabStripTabEventArgs(tab))
    End Sub

    ''' <summary>
    ''' A click on the active tab's cross closes its window; any other click activates the tab's
    ''' </summary>
    Private Sub TabClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim tab As MdiTab = CType(sender, MdiTab)
        If tab.IsActive AndAlso Renderers.TabStripRenderer.IsOverCross(tab) Then
            tab.Form.Close()
        Else
            tab.Form.Activate()
            RaiseEvent MdiTabClicked(Me, New MdiTabStripTabClickedEventArgs(tab))
        End If
    End Sub

    ''' <summary>
    ''' A click on an entry's cross closes its window; elsewhere it activates the window
    ''' </summary>
    Private Sub TabListItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As MenuItems.MdiTabMenuItem = CType(sender, MenuItems.MdiTabMenuItem)
        If Renderers.TabStripRenderer.IsOverCross(item) Then
            item.OwnerForm.Close()
        Else
            item.OwnerForm.Activate()
            tabList.CheckOnly(item)
        End If
    End Sub

    Private Function FindTab(ByVal child As Form) As MdiTab
        For Each tab As MdiTab In Me.Items
            If tab.Form Is child Then Return tab
        Next
        Return Nothing
    End Function
End Class
