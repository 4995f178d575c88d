<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Source
    Inherits DALROTO.SystemGroupItem

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            myAmp.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Source))
        Me.RoutingPanel = New DALROTO.RoutingSource
        Me.BigPanel = New DALROTO.SourceConnect
        Me.SuspendLayout()
        '
        'RoutingPanel
        '
        Me.RoutingPanel.BackColor = System.Drawing.Color.LightGray
        Me.RoutingPanel.BackgroundImage = CType(resources.GetObject("RoutingPanel.BackgroundImage"), System.Drawing.Image)
        Me.RoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RoutingPanel.Location = New System.Drawing.Point(743, 3)
        Me.RoutingPanel.Name = "RoutingPanel"
        Me.RoutingPanel.Size = New System.Drawing.Size(170, 82)
        Me.RoutingPanel.TabIndex = 0
        '
        'BigPanel
        '
        Me.BigPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BigPanel.Location = New System.Drawing.Point(3, 3)
        Me.BigPanel.Name = "BigPanel"
        Me.BigPanel.Size = New System.Drawing.Size(734, 697)
        Me.BigPanel.TabIndex = 1
        '
        'Source
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.BigPanel)
        Me.Controls.Add(Me.RoutingPanel)
        Me.Name = "Source"
        Me.Size = New System.Drawing.Size(920, 706)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RoutingPanel As DALROTO.RoutingSource
    Friend WithEvents BigPanel As DALROTO.SourceConnect

End Class
