<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Hotkeys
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
        Me.lb_f4 = New System.Windows.Forms.Label()
        Me.lb_ctrl_f4 = New System.Windows.Forms.Label()
        Me.lb_f5 = New System.Windows.Forms.Label()
        Me.lb_f6 = New System.Windows.Forms.Label()
        Me.lb_f7 = New System.Windows.Forms.Label()
        Me.lb_f8 = New System.Windows.Forms.Label()
        Me.lb_ctrl_f9 = New System.Windows.Forms.Label()
        Me.lb_f9 = New System.Windows.Forms.Label()
        Me.lb_f9_k = New System.Windows.Forms.Label()
        Me.lb_ctrl_f9_k = New System.Windows.Forms.Label()
        Me.lb_f8_k = New System.Windows.Forms.Label()
        Me.lb_f7_k = New System.Windows.Forms.Label()
        Me.lb_f6_k = New System.Windows.Forms.Label()
        Me.lb_f5_k = New System.Windows.Forms.Label()
        Me.lb_ctrl_f4_k = New System.Windows.Forms.Label()
        Me.lb_f4_k = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lb_f4
        '
        Me.lb_f4.AutoSize = True
        Me.lb_f4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f4.Location = New System.Drawing.Point(30, 50)
        Me.lb_f4.Name = "lb_f4"
        Me.lb_f4.Size = New System.Drawing.Size(51, 18)
        Me.lb_f4.TabIndex = 0
        Me.lb_f4.Text = "Label1"
        '
        'lb_ctrl_f4
        '
        Me.lb_ctrl_f4.AutoSize = True
        Me.lb_ctrl_f4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ctrl_f4.Location = New System.Drawing.Point(30, 79)
        Me.lb_ctrl_f4.Name = "lb_ctrl_f4"
        Me.lb_ctrl_f4.Size = New System.Drawing.Size(51, 18)
        Me.lb_ctrl_f4.TabIndex = 1
        Me.lb_ctrl_f4.Text = "Label1"
        '
        'lb_f5
        '
        Me.lb_f5.AutoSize = True
        Me.lb_f5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f5.Location = New System.Drawing.Point(30, 108)
        Me.lb_f5.Name = "lb_f5"
        Me.lb_f5.Size = New System.Drawing.Size(51, 18)
        Me.lb_f5.TabIndex = 2
        Me.lb_f5.Text = "Label1"
        '
        'lb_f6
        '
        Me.lb_f6.AutoSize = True
        Me.lb_f6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f6.Location = New System.Drawing.Point(30, 137)
        Me.lb_f6.Name = "lb_f6"
        Me.lb_f6.Size = New System.Drawing.Size(51, 18)
        Me.lb_f6.TabIndex = 3
        Me.lb_f6.Text = "Label1"
        '
        'lb_f7
        '
        Me.lb_f7.AutoSize = True
        Me.lb_f7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f7.Location = New System.Drawing.Point(30, 166)
        Me.lb_f7.Name = "lb_f7"
        Me.lb_f7.Size = New System.Drawing.Size(51, 18)
        Me.lb_f7.TabIndex = 4
        Me.lb_f7.Text = "Label1"
        '
        'lb_f8
        '
        Me.lb_f8.AutoSize = True
        Me.lb_f8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f8.Location = New System.Drawing.Point(30, 195)
        Me.lb_f8.Name = "lb_f8"
        Me.lb_f8.Size = New System.Drawing.Size(51, 18)
        Me.lb_f8.TabIndex = 5
        Me.lb_f8.Text = "Label1"
        '
        'lb_ctrl_f9
        '
        Me.lb_ctrl_f9.AutoSize = True
        Me.lb_ctrl_f9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ctrl_f9.Location = New System.Drawing.Point(30, 224)
        Me.lb_ctrl_f9.Name = "lb_ctrl_f9"
        Me.lb_ctrl_f9.Size = New System.Drawing.Size(51, 18)
        Me.lb_ctrl_f9.TabIndex = 6
        Me.lb_ctrl_f9.Text = "Label1"
        '
        'lb_f9
        '
        Me.lb_f9.AutoSize = True
        Me.lb_f9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f9.Location = New System.Drawing.Point(30, 253)
        Me.lb_f9.Name = "lb_f9"
        Me.lb_f9.Size = New System.Drawing.Size(51, 18)
        Me.lb_f9.TabIndex = 7
        Me.lb_f9.Text = "Label1"
        '
        'lb_f9_k
        '
        Me.lb_f9_k.AutoSize = True
        Me.lb_f9_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f9_k.Location = New System.Drawing.Point(207, 253)
        Me.lb_f9_k.Name = "lb_f9_k"
        Me.lb_f9_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_f9_k.TabIndex = 15
        Me.lb_f9_k.Text = "Label1"
        '
        'lb_ctrl_f9_k
        '
        Me.lb_ctrl_f9_k.AutoSize = True
        Me.lb_ctrl_f9_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ctrl_f9_k.Location = New System.Drawing.Point(207, 224)
        Me.lb_ctrl_f9_k.Name = "lb_ctrl_f9_k"
        Me.lb_ctrl_f9_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_ctrl_f9_k.TabIndex = 14
        Me.lb_ctrl_f9_k.Text = "Label1"
        '
        'lb_f8_k
        '
        Me.lb_f8_k.AutoSize = True
        Me.lb_f8_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f8_k.Location = New System.Drawing.Point(207, 195)
        Me.lb_f8_k.Name = "lb_f8_k"
        Me.lb_f8_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_f8_k.TabIndex = 13
        Me.lb_f8_k.Text = "Label1"
        '
        'lb_f7_k
        '
        Me.lb_f7_k.AutoSize = True
        Me.lb_f7_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f7_k.Location = New System.Drawing.Point(207, 166)
        Me.lb_f7_k.Name = "lb_f7_k"
        Me.lb_f7_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_f7_k.TabIndex = 12
        Me.lb_f7_k.Text = "Label1"
        '
        'lb_f6_k
        '
        Me.lb_f6_k.AutoSize = True
        Me.lb_f6_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f6_k.Location = New System.Drawing.Point(207, 137)
        Me.lb_f6_k.Name = "lb_f6_k"
        Me.lb_f6_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_f6_k.TabIndex = 11
        Me.lb_f6_k.Text = "Label1"
        '
        'lb_f5_k
        '
        Me.lb_f5_k.AutoSize = True
        Me.lb_f5_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f5_k.Location = New System.Drawing.Point(207, 108)
        Me.lb_f5_k.Name = "lb_f5_k"
        Me.lb_f5_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_f5_k.TabIndex = 10
        Me.lb_f5_k.Text = "Label1"
        '
        'lb_ctrl_f4_k
        '
        Me.lb_ctrl_f4_k.AutoSize = True
        Me.lb_ctrl_f4_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ctrl_f4_k.Location = New System.Drawing.Point(207, 79)
        Me.lb_ctrl_f4_k.Name = "lb_ctrl_f4_k"
        Me.lb_ctrl_f4_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_ctrl_f4_k.TabIndex = 9
        Me.lb_ctrl_f4_k.Text = "Label1"
        '
        'lb_f4_k
        '
        Me.lb_f4_k.AutoSize = True
        Me.lb_f4_k.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_f4_k.Location = New System.Drawing.Point(207, 50)
        Me.lb_f4_k.Name = "lb_f4_k"
        Me.lb_f4_k.Size = New System.Drawing.Size(51, 18)
        Me.lb_f4_k.TabIndex = 8
        Me.lb_f4_k.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(207, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 20)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Key"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(30, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 20)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Function"
        '
        'Hotkeys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(284, 318)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lb_f9_k)
        Me.Controls.Add(Me.lb_ctrl_f9_k)
        Me.Controls.Add(Me.lb_f8_k)
        Me.Controls.Add(Me.lb_f7_k)
        Me.Controls.Add(Me.lb_f6_k)
        Me.Controls.Add(Me.lb_f5_k)
        Me.Controls.Add(Me.lb_ctrl_f4_k)
        Me.Controls.Add(Me.lb_f4_k)
        Me.Controls.Add(Me.lb_f9)
        Me.Controls.Add(Me.lb_ctrl_f9)
        Me.Controls.Add(Me.lb_f8)
        Me.Controls.Add(Me.lb_f7)
        Me.Controls.Add(Me.lb_f6)
        Me.Controls.Add(Me.lb_f5)
        Me.Controls.Add(Me.lb_ctrl_f4)
        Me.Controls.Add(Me.lb_f4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Hotkeys"
        Me.Text = "Hotkeys"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_f4 As System.Windows.Forms.Label
    Friend WithEvents lb_ctrl_f4 As System.Windows.Forms.Label
    Friend WithEvents lb_f5 As System.Windows.Forms.Label
    Friend WithEvents lb_f6 As System.Windows.Forms.Label
    Friend WithEvents lb_f7 As System.Windows.Forms.Label
    Friend WithEvents lb_f8 As System.Windows.Forms.Label
    Friend WithEvents lb_ctrl_f9 As System.Windows.Forms.Label
    Friend WithEvents lb_f9 As System.Windows.Forms.Label
    Friend WithEvents lb_f9_k As System.Windows.Forms.Label
    Friend WithEvents lb_ctrl_f9_k As System.Windows.Forms.Label
    Friend WithEvents lb_f8_k As System.Windows.Forms.Label
    Friend WithEvents lb_f7_k As System.Windows.Forms.Label
    Friend WithEvents lb_f6_k As System.Windows.Forms.Label
    Friend WithEvents lb_f5_k As System.Windows.Forms.Label
    Friend WithEvents lb_ctrl_f4_k As System.Windows.Forms.Label
    Friend WithEvents lb_f4_k As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
