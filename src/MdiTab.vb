Option Explicit On
Option Strict On

''' <summary>
''' The tab of one MDI child window on an MdiTabStrip
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(False)> _
Public Class MdiTab
    Inherits ToolStripButton

    Private _form As Form

    Friend Sub New(ByVal childForm As Form)
        MyBase.New(childForm.Text)
        _form = childForm
        ' Room after the title for the close cross that TabStripRenderer draws
        Me.Padding = New Padding(0, 0, 14, 0)
        Me.TextAlign = ContentAlignment.MiddleLeft
    End Sub

    Public ReadOnly Property Form() As Form
        Get
            Return _form
        End Get
    End Property

    ''' <summary>
    ''' True while the tab's window is the MDI parent's active child, read live on every call
    ''' </summary>
    Public ReadOnly Property IsActive() As Boolean
        Get
            Return _form.MdiParent IsNot Nothing AndAlso _form.MdiParent.ActiveMdiChild Is _form
        End Get
    End Property
End Class
