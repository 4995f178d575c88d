Partial Public Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

	''' <summary>
	''' Builds the designer controls, then sets up painting and attaches the panel to canvas.
	''' </summary>
	Public Sub New(ByRef canvas As Windows.Forms.Control)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Painting goes through an off-screen buffer and the background erase is skipped, which
		' cuts flicker. AllPaintingInWmPaint only takes effect together with UserPaint.
		Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
		' Fill docking makes the panel follow the size of canvas.
		Me.Dock = DockStyle.Fill
		' The panel adds itself to canvas, so callers must not add it again. From here the canvas
		' owns the panel and disposes it with its own controls.
		canvas.Controls.Add(Me)

	End Sub


#End Region 'Windows Form Designer generated code

#Region " Event handlers "

    ''' <summary>
    ''' Carries the new bandwidth value to listeners outside the panel.
    ''' </summary>
    Public Event LFExcursionBandwidthChanged As LFExcursionBandwidthChangedEventHandler
    Private Sub LFExcursionBandwidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFExcursionBandwidth.ValueChanged
        ' ValueChanged also fires when code sets Value, such as when device data is loaded. The
        ' Focused test limits the event to user edits, and FocusLost lets a change through after
        ' focus has left. Both operands of Or are always evaluated.
        If LFExcursionBandwidth.Focused Or FocusLost Then RaiseEvent LFExcursionBandwidthChanged(LFExcursionBandwidth.Value)
    End Sub

    Public Event LFExcursionFrequencyChanged As LFExcursionFrequencyChangedEventHandler

#End Region 'Event handlers

End Class
