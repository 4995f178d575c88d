' Builds a supervision panel that fills a host control, labels its driver status lights with
' tooltips, and shows or hides test controls based on the testing preference and the Engineering
' flag. Button clicks are not handled here. Instead, each one is passed on as a parameterless
' event, so the host that creates the panel and subscribes to those events decides what happens.
Imports RCData
Imports Beamware2Library

Partial Public Class SupervisePanelIC
    Inherits System.Windows.Forms.UserControl

#Region "Constructor"
    ''' <summary>
    ''' Creates the panel and docks it in the given canvas.
    ''' </summary>
    ''' <param name="canvas"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef canvas As Control)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Turning on double buffering and full user painting lets the panel redraw without
        ' flicker.
        Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        ' Dock is set before the panel is added to the canvas, so the panel takes up the canvas's
        ' whole client area as soon as it joins it.
        Me.Dock = DockStyle.Fill
        canvas.Controls.Add(Me)

        ' Add tips to the LED lights
        Dim tips As New System.Windows.Forms.ToolTip(New System.ComponentModel.Container)
        ' There are four status panels with eight lights each, numbered in sequence. For example,
        ' panel 2 light 3 gets (2-1)*8+3, which is "Driver 11".
        For I As Integer = 1 To 4
            Dim statusPanel As Panel = CType(Me.Controls("ICStatusPanel" & I.ToString), Panel)
            For drvr As Integer = 1 To 8
                ' A status panel that cannot be found by name is skipped, so none of its lights
                ' get a tooltip.
                If statusPanel IsNot Nothing Then
                    tips.SetToolTip(CType(statusPanel.Controls("IC" & I.ToString & "Light" & drvr.ToString), Label), "Driver " & CStr(((I - 1) * 8) + drvr))
                End If
            Next
        Next

        ' Visibility is decided only once, here in the constructor. If AllowTesting or Engineering
        ' changes later, the panel shows the new setting only after a new panel is created.
        TestIC1Button.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestIC2Button.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestIC3Button.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestIC4Button.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestIC5Button.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestIC6Button.Visible = (MainPreferences.AllowTesting Or Engineering)



        TestSettingsLabel.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestToneLevel.Visible = (MainPreferences.AllowTesting And Engineering)
        TestToneHigh.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestToneLow.Visible = (MainPreferences.AllowTesting Or Engineering)
        TestWarningPanel.Visible = (MainPreferences.AllowTesting Or Engineering)


    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' Each test button raises its own event without arguments, so a subscriber knows which
    ''' controller was meant only by which event it handles.
    ''' </summary>
    Private Sub TestIC1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIC1Button.Click
        RaiseEvent TestIC1Clicked()
    End Sub
    Private Sub TestIC2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIC2Button.Click
        RaiseEvent TestIC2Clicked()
    End Sub
    Private Sub TestIC3Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIC3Button.Click
        RaiseEvent TestIC3Clicked()
    End Sub
    Private Sub TestIC4Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIC4Button.Click
        RaiseEvent TestIC4Clicked()
    End Sub
    Private Sub TestIC5Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIC5Button.Click
        RaiseEvent TestIC5Clicked()
    End Sub
    Private Sub TestIC6Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestIC6Button.Click
        RaiseEvent TestIC6Clicked()
    End Sub

    ''' <summary>
    ''' Showing the log is left entirely to whoever subscribes to ViewLogButtonClicked.
    ''' </summary>
    Private Sub ViewLogButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogButton.Click
        RaiseEvent ViewLogButtonClicked()
    End Sub
#End Region

#Region "Public Subs"
    ''' <summary>
    ''' User control operates in designer mode 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDesignerMode()

    End Sub

    ''' <summary>
    ''' User control operates in operator mode
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetOperatorMode()

    End Sub

    ''' <summary>
    ''' User control operates in supervisor mode
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetSupervisorMode()
    End Sub
#End Region

End Class
