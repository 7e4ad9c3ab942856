<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SavitzkyGolay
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.windowSizeSGTextBox1 = New System.Windows.Forms.TextBox()
        Me.polynomialSGTextBox2 = New System.Windows.Forms.TextBox()
        Me.SG_ok_Button = New System.Windows.Forms.Button()
        Me.SG_Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "window Size"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "polynomial Order"
        '
        'windowSizeSGTextBox1
        '
        Me.windowSizeSGTextBox1.Location = New System.Drawing.Point(104, 33)
        Me.windowSizeSGTextBox1.Name = "windowSizeSGTextBox1"
        Me.windowSizeSGTextBox1.Size = New System.Drawing.Size(100, 22)
        Me.windowSizeSGTextBox1.TabIndex = 2
        '
        'polynomialSGTextBox2
        '
        Me.polynomialSGTextBox2.Location = New System.Drawing.Point(134, 75)
        Me.polynomialSGTextBox2.Name = "polynomialSGTextBox2"
        Me.polynomialSGTextBox2.Size = New System.Drawing.Size(100, 22)
        Me.polynomialSGTextBox2.TabIndex = 3
        '
        'SG_ok_Button
        '
        Me.SG_ok_Button.Location = New System.Drawing.Point(129, 168)
        Me.SG_ok_Button.Name = "SG_ok_Button"
        Me.SG_ok_Button.Size = New System.Drawing.Size(75, 23)
        Me.SG_ok_Button.TabIndex = 4
        Me.SG_ok_Button.Text = "OK"
        Me.SG_ok_Button.UseVisualStyleBackColor = True
        '
        'SG_Cancel_Button
        '
        Me.SG_Cancel_Button.Location = New System.Drawing.Point(219, 168)
        Me.SG_Cancel_Button.Name = "SG_Cancel_Button"
        Me.SG_Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.SG_Cancel_Button.TabIndex = 5
        Me.SG_Cancel_Button.Text = "Cancel"
        Me.SG_Cancel_Button.UseVisualStyleBackColor = True
        '
        'SavitzkyGolay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 203)
        Me.Controls.Add(Me.SG_Cancel_Button)
        Me.Controls.Add(Me.SG_ok_Button)
        Me.Controls.Add(Me.polynomialSGTextBox2)
        Me.Controls.Add(Me.windowSizeSGTextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SavitzkyGolay"
        Me.Text = "SavitzkyGolay"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents windowSizeSGTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents polynomialSGTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents SG_ok_Button As System.Windows.Forms.Button
    Friend WithEvents SG_Cancel_Button As System.Windows.Forms.Button
End Class
