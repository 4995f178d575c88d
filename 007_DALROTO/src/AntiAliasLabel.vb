''' <summary>
''' A Label whose text is drawn anti-aliased.
''' </summary>
Public Class AntiAliasLabel
    Inherits System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Designer form: the label joins the form's component container.
    ''' </summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()
        container.Add(Me)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        MyBase.OnPaint(e)
    End Sub

End Class
