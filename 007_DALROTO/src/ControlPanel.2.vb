' Sets up a filter-graph panel and passes edits of its eight EQ bands to the chart and to
' listeners. Setup adds, in order, one high-pass, one low shelf, eight EQ bands, one high shelf
' and one low-pass, and all start bypassed. The shown handlers read a band number from the digits
' after their control's name prefix, update the chart band with that number, then raise an event
' carrying it. They act only when their control has focus or FocusLost is set, so value changes
' made from code while unfocused are ignored.
Imports System.Threading
Imports System.Drawing.Imaging

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
    Public FocusLost As Boolean = False
    Dim delayMouseDown As Boolean = False
    Private wheelticks As Integer = 0

    Private _waitHandle As New AutoResetEvent(False)
#End Region

    Public Sub New(ByRef canvas As Control)
        Me.InitializeComponent()
        ' Double buffering, with all painting done in WM_PAINT, keeps the chart from flickering
        ' when it redraws.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        SetUpGraph()
        canvas.Controls.Add(Me)
        Me.Location = New Point(0, 0)
    End Sub

    Private Sub SetUpGraph()

        Me.FilterGraph.Chart.Display = DALROTO.FilterGraph.FilterChart.DisplayMode.All

        Me.FilterGraph.AddHighPass("Bessel", 100, 1)
        Me.FilterGraph.Chart.HighPass(1).Color = Color.IndianRed
        Me.FilterGraph.Chart.HighPass(1).Bypass = True

        Me.FilterGraph.AddLowShelf(100, 0)
        Me.FilterGraph.Chart.LowShelf(1).Bypass = True
        Me.FilterGraph.Chart.LowShelf(1).Color = Color.RoyalBlue

        ' Chart collections are indexed from 1 but EQColors from 0, so loop index i sets up band i
        ' + 1; for example, band 1 gets EQColors(0).
        For i = 0 To 7
            Me.FilterGraph.AddEQ(1, 0, 1000)
            Me.FilterGraph.Chart.EQ(i + 1).Bypass = True
            Me.FilterGraph.Chart.EQ(i + 1).Color = BigAmpPanel.EQColors(i)
        Next

        Me.FilterGraph.Chart.SelectedEQ = 1

        Me.FilterGraph.AddHighShelf(8000, 0)
        Me.FilterGraph.Chart.HighShelf(1).Bypass = True
        Me.FilterGraph.Chart.HighShelf(1).Color = Color.Orange

        Me.FilterGraph.AddLowPass("Bessel", 8000, 1)
        Me.FilterGraph.Chart.LowPass(1).Color = Color.LimeGreen
        Me.FilterGraph.Chart.LowPass(1).Bypass = True

    End Sub


#Region "UI"
    Public Sub DisableEQ(ByVal EQToDisable As Integer)
        ' Control names are built from the band number; for example, 3 gives FreqPEQ3, GainPEQ3,
        ' BndwPEQ3, EQBypass3 and EQ3Check.
        Me.EQPanel.Controls("FreqPEQ" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("GainPEQ" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("BndwPEQ" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("EQBypass" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("EQ" & EQToDisable & "Check").Enabled = False
    End Sub
#End Region


    Friend Sub EQBypass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EQBypass1.Click, EQBypass2.Click, EQBypass3.Click, EQBypass4.Click, EQBypass5.Click, EQBypass6.Click, EQBypass7.Click, EQBypass8.Click
        Dim t As Button = EQPanel.Controls.Item(sender.name)
        If t.Focused Or FocusLost Then
            ' "EQBypass" is eight characters long, so Substring(8) of "EQBypass3" gives band 3.
            Dim index As Integer = Integer.Parse(t.Name.Substring(8))
            Dim m As Bitmap = t.BackgroundImage
            ' The band's state is read from the button image: if it matches eq_on, the band
            ' becomes bypassed; otherwise it is switched on.
            If GlobalFunctions.BitMapEquals(t.BackgroundImage, My.Resources.eq_on) Then
                Me.FilterGraph.Chart.EQ(index).Bypass = True
                t.BackgroundImage = My.Resources.eq_off
                RaiseEvent EQBypassClick(index, True)
            Else
                Me.FilterGraph.Chart.EQ(index).Bypass = False
                t.BackgroundImage = My.Resources.eq_on
                RaiseEvent EQBypassClick(index, False)
                ' Switching on any band takes the bypass-all button out of its active look by
                ' restoring white text and the mute_all_off image.
                If Not (BypassAllFiltersButton.ForeColor.Equals(Color.White)) Then
                    BypassAllFiltersButton.ForeColor = Color.White
                    BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
                End If
            End If
        End If
    End Sub

    Private Sub GainPEQ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GainPEQ1.ValueChanged, GainPEQ2.ValueChanged, GainPEQ3.ValueChanged, GainPEQ4.ValueChanged, GainPEQ5.ValueChanged, GainPEQ6.ValueChanged, GainPEQ7.ValueChanged, GainPEQ8.ValueChanged
        Dim t As NumericUpDown = sender
        If t.Focused Or FocusLost Then
            ' "GainPEQ" is seven characters long, so "GainPEQ5" gives band 5.
            Dim index As Integer = Integer.Parse(t.Name.Substring(7))
            ' Selecting the band first means editing a gain also makes that band the chart's
            ' selected EQ, and the gain is written through that selection.
            Me.FilterGraph.Chart.SelectedEQ = index
            Me.FilterGraph.Chart.EQ(Me.FilterGraph.Chart.SelectedEQ).Gain = t.Value
            RaiseEvent GainPEQValueChanged(index, t.Value)
        End If
    End Sub

End Class
