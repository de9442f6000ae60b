' Two event argument classes, each holding one MdiTab. The tab is set in the constructor and can
' only be read afterwards, through ClickedTab in one class and MdiTab in the other.
Option Explicit On
Option Strict On

Public Class MdiTabStripTabClickedEventArgs
    Inherits EventArgs

    Private _clickedTab As MdiTab
    Public Sub New(ByVal tabItem As MdiTab)
        MyBase.New()
        _clickedTab = tabItem
    End Sub

    Public ReadOnly Property ClickedTab() As MdiTab
        Get
            Return _clickedTab
        End Get
    End Property
End Class

Public Class MdiTabStripTabEventArgs
    Inherits EventArgs

    Private tab As MdiTab
    Public Sub New(ByVal tabItem As MdiTab)
        MyBase.New()
        tab = tabItem
    End Sub
    Public ReadOnly Property MdiTab() As MdiTab
        Get
            Return tab
        End Get
    End Property
End Class
