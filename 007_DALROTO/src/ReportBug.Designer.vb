<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportBug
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
        Me.saveButton = New System.Windows.Forms.Button
        Me.submitButton = New System.Windows.Forms.Button
        Me.descriptionBox = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.emailBox = New System.Windows.Forms.TextBox
        Me.nameBox = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'saveButton
        '
        Me.saveButton.Location = New System.Drawing.Point(198, 266)
        Me.saveButton.Name = "saveButton"
        Me.saveButton.Size = New System.Drawing.Size(88, 23)
        Me.saveButton.TabIndex = 17
        Me.saveButton.Text = "Save Report"
        Me.saveButton.UseVisualStyleBackColor = True
        '
        'submitButton
        '
        Me.submitButton.Location = New System.Drawing.Point(198, 237)
        Me.submitButton.Name = "submitButton"
        Me.submitButton.Size = New System.Drawing.Size(88, 23)
        Me.submitButton.TabIndex = 16
        Me.submitButton.Text = "Submit Report"
        Me.submitButton.UseVisualStyleBackColor = True
        '
        'descriptionBox
        '
        Me.descriptionBox.Location = New System.Drawing.Point(15, 138)
        Me.descriptionBox.Multiline = True
        Me.descriptionBox.Name = "descriptionBox"
        Me.descriptionBox.Size = New System.Drawing.Size(451, 93)
        Me.descriptionBox.TabIndex = 15
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(12, 122)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(160, 13)
        Me.label4.TabIndex = 14
        Me.label4.Text = "Description / Summary (optional)"
        '
        'emailBox
        '
        Me.emailBox.Location = New System.Drawing.Point(228, 86)
        Me.emailBox.Name = "emailBox"
        Me.emailBox.Size = New System.Drawing.Size(238, 20)
        Me.emailBox.TabIndex = 13
        '
        'nameBox
        '
        Me.nameBox.Location = New System.Drawing.Point(12, 86)
        Me.nameBox.Name = "nameBox"
        Me.nameBox.Size = New System.Drawing.Size(171, 20)
        Me.nameBox.TabIndex = 12
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(225, 70)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(78, 13)
        Me.label3.TabIndex = 11
        Me.label3.Text = "Email (optional)"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(12, 70)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(81, 13)
        Me.label2.TabIndex = 10
        Me.label2.Text = "Name (optional)"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(12, 9)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(461, 52)
        Me.label1.TabIndex = 9
        Me.label1.Text = "You have the option of submitting the error report now or saving it for later tra" & _
            "nsmission." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Additionally," & _
            " you may optionally provide contact information and a description of the error."
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReportBug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 297)
        Me.Controls.Add(Me.saveButton)
        Me.Controls.Add(Me.submitButton)
        Me.Controls.Add(Me.descriptionBox)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.emailBox)
        Me.Controls.Add(Me.nameBox)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ReportBug"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report DALROTO Error"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents saveButton As System.Windows.Forms.Button
    Private WithEvents submitButton As System.Windows.Forms.Button
    Private WithEvents descriptionBox As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents emailBox As System.Windows.Forms.TextBox
    Private WithEvents nameBox As System.Windows.Forms.TextBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
End Class
