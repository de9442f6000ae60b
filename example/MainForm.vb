''' <summary>
''' An MDI parent form hosting an MdiTabStrip, with three child windows at start
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Increments once per window created and never goes down, so a title is not reused after its
    ''' window closes.
    ''' </summary>
    Private count As Integer

    Public Sub New()
        Me.Text = "MdiTabStrip example"
        Me.IsMdiContainer = True
        Me.Size = New Drawing.Size(640, 400)
        ' The strip looks up the form it is placed on when its parent changes, and adds a tab for
        ' each MDI child of that form when the child is activated.
        Me.Controls.Add(New ValdaLor.MdiTabStrip.MdiTabStrip)
        Dim menu As New MenuStrip
        menu.Items.Add("&New window", Nothing, AddressOf NewWindow)
        Me.Controls.Add(menu)
        Me.MainMenuStrip = menu
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        For i As Integer = 1 To 3
            NewWindow(Nothing, Nothing)
        Next
    End Sub

    Private Sub NewWindow(ByVal sender As Object, ByVal e As EventArgs)
        count += 1
        ' Setting MdiParent makes the form a child of this one, and Show activates it, so its tab
        ' appears on the strip.
        Dim child As New Form With {.Text = "Window " & count, .MdiParent = Me}
        child.Show()
    End Sub

    Public Shared Sub Main()
        Application.Run(New MainForm)
    End Sub
End Class
