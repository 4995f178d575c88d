''' <summary>
''' A TabControl that draws its own tabs: TabBackImage, when set, fills each tab behind its text,
''' and DrawTabBorder frames each tab.
''' </summary>
Public Class CustomTabControl
    Inherits System.Windows.Forms.TabControl

    Public Sub New()
        MyBase.New()
        ' OwnerDrawFixed gives every tab the same size and hands its painting to OnDrawItem below.
        Me.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    Private _DrawTabBorder As Boolean = True
    Public Property DrawTabBorder() As Boolean
        Get
            Return _DrawTabBorder
        End Get
        Set(ByVal value As Boolean)
            _DrawTabBorder = value
            Invalidate()
        End Set
    End Property

    Private _TabBackImage As Image
    Public Property TabBackImage() As Image
        Get
            Return _TabBackImage
        End Get
        Set(ByVal value As Image)
            _TabBackImage = value
            ' Invalidate repaints the tabs at once, as the DrawTabBorder setter does.
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim Page As TabPage = TabPages(e.Index)
        If _TabBackImage IsNot Nothing Then
            ' The one image is stretched over each tab's bounds; without it, each tab takes its
            ' own page's BackColor.
            e.Graphics.DrawImage(_TabBackImage, e.Bounds)
        Else
            Using Back As New SolidBrush(Page.BackColor)
                e.Graphics.FillRectangle(Back, e.Bounds)
            End Using
        End If
        ' Width and Height less one keep the frame's right and bottom edges inside e.Bounds.
        If _DrawTabBorder Then e.Graphics.DrawRectangle(SystemPens.ControlDark, e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1)
        TextRenderer.DrawText(e.Graphics, Page.Text, Font, e.Bounds, Page.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        ' The base call comes after the tab is painted, so DrawItem listeners draw over it.
        MyBase.OnDrawItem(e)
    End Sub

End Class

''' <summary>
''' The tab page the designer creates with its form's component container.
''' </summary>
Public Class CustomTabPage
    Inherits System.Windows.Forms.TabPage

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()
        ' Joining the container lets the form's components dispose of the page with the form.
        container.Add(Me)
    End Sub

End Class
