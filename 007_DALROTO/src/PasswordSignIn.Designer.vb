<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PasswordSignIn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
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
        Me.EnterPassword = New System.Windows.Forms.Label()
        Me.PasswordText = New System.Windows.Forms.TextBox()
        Me.PassStatusLabel = New System.Windows.Forms.Label()
        Me.AuthenticateButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'EnterPassword
        '
        Me.EnterPassword.AutoSize = True
        Me.EnterPassword.Location = New System.Drawing.Point(5, 9)
        Me.EnterPassword.Name = "EnterPassword"
        Me.EnterPassword.Size = New System.Drawing.Size(84, 13)
        Me.EnterPassword.TabIndex = 3
        Me.EnterPassword.Text = "Enter Password:"
        '
        'PasswordText
        '
        Me.PasswordText.Location = New System.Drawing.Point(95, 6)
        Me.PasswordText.Name = "PasswordText"
        Me.PasswordText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordText.Size = New System.Drawing.Size(106, 20)
        Me.PasswordText.TabIndex = 1
        Me.PasswordText.UseSystemPasswordChar = True
        '
        'PassStatusLabel
        '
        Me.PassStatusLabel.Location = New System.Drawing.Point(1, 31)
        Me.PassStatusLabel.Name = "PassStatusLabel"
        Me.PassStatusLabel.Size = New System.Drawing.Size(274, 17)
        Me.PassStatusLabel.TabIndex = 9
        Me.PassStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AuthenticateButton
        '
        Me.AuthenticateButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AuthenticateButton.Location = New System.Drawing.Point(209, 7)
        Me.AuthenticateButton.Name = "AuthenticateButton"
        Me.AuthenticateButton.Size = New System.Drawing.Size(66, 21)
        Me.AuthenticateButton.TabIndex = 2
        Me.AuthenticateButton.Text = "Authenticate"
        Me.AuthenticateButton.UseVisualStyleBackColor = True
        '
        'PasswordSignIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(278, 53)
        Me.Controls.Add(Me.AuthenticateButton)
        Me.Controls.Add(Me.PassStatusLabel)
        Me.Controls.Add(Me.PasswordText)
        Me.Controls.Add(Me.EnterPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PasswordSignIn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sign-In"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EnterPassword As System.Windows.Forms.Label
    Friend WithEvents PasswordText As System.Windows.Forms.TextBox
    Friend WithEvents PassStatusLabel As System.Windows.Forms.Label
    Friend WithEvents AuthenticateButton As System.Windows.Forms.Button
End Class
