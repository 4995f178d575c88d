<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterGraph
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.Chart = New DALROTO.FilterGraph.FilterChart
    Me.SuspendLayout()
    '
    'Chart
    '
    Me.Chart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.Chart.BackColor = System.Drawing.Color.Transparent
    Me.Chart.Display = DALROTO.FilterGraph.FilterChart.DisplayMode.PEQ
    Me.Chart.LineColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(220, Byte), Integer))
    Me.Chart.Location = New System.Drawing.Point(40, 3)
    Me.Chart.Name = "Chart"
    Me.Chart.SelectedEQ = 0
    Me.Chart.Size = New System.Drawing.Size(532, 210)
    Me.Chart.TabIndex = 0
    '
    'FilterGraph
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Black
    Me.Controls.Add(Me.Chart)
    Me.ForeColor = System.Drawing.Color.White
    Me.Name = "FilterGraph"
    Me.Size = New System.Drawing.Size(575, 225)
    Me.ResumeLayout(False)

  End Sub
  Friend Chart As FilterGraph.FilterChart

End Class
