<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Macros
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmb_macro_def = New System.Windows.Forms.ComboBox()
        Me.bt_macro_send = New System.Windows.Forms.Button()
        Me.cmb_macro_cmd = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmd_firmware = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.bt_macro_save = New System.Windows.Forms.Button()
        Me.bt_macro_load = New System.Windows.Forms.Button()
        Me.bt_send_all = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.bt_send_all)
        Me.GroupBox1.Controls.Add(Me.cmb_macro_def)
        Me.GroupBox1.Controls.Add(Me.bt_macro_send)
        Me.GroupBox1.Controls.Add(Me.cmb_macro_cmd)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(403, 122)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Command and hints"
        '
        'cmb_macro_def
        '
        Me.cmb_macro_def.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_macro_def.FormattingEnabled = True
        Me.cmb_macro_def.Location = New System.Drawing.Point(7, 86)
        Me.cmb_macro_def.Name = "cmb_macro_def"
        Me.cmb_macro_def.Size = New System.Drawing.Size(309, 21)
        Me.cmb_macro_def.TabIndex = 8
        '
        'bt_macro_send
        '
        Me.bt_macro_send.Location = New System.Drawing.Point(319, 33)
        Me.bt_macro_send.Name = "bt_macro_send"
        Me.bt_macro_send.Size = New System.Drawing.Size(75, 23)
        Me.bt_macro_send.TabIndex = 7
        Me.bt_macro_send.Text = "Send"
        Me.bt_macro_send.UseVisualStyleBackColor = True
        '
        'cmb_macro_cmd
        '
        Me.cmb_macro_cmd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_macro_cmd.FormattingEnabled = True
        Me.cmb_macro_cmd.Items.AddRange(New Object() {"Add"})
        Me.cmb_macro_cmd.Location = New System.Drawing.Point(7, 35)
        Me.cmb_macro_cmd.Name = "cmb_macro_cmd"
        Me.cmb_macro_cmd.Size = New System.Drawing.Size(309, 21)
        Me.cmb_macro_cmd.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmd_firmware)
        Me.GroupBox2.Location = New System.Drawing.Point(207, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 82)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Preloaded commands"
        '
        'cmd_firmware
        '
        Me.cmd_firmware.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmd_firmware.FormattingEnabled = True
        Me.cmd_firmware.Items.AddRange(New Object() {"SDCM2", "BIM", "SDCM3"})
        Me.cmd_firmware.Location = New System.Drawing.Point(24, 36)
        Me.cmd_firmware.Name = "cmd_firmware"
        Me.cmd_firmware.Size = New System.Drawing.Size(156, 21)
        Me.cmd_firmware.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.bt_macro_save)
        Me.GroupBox3.Controls.Add(Me.bt_macro_load)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 82)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "User commands"
        '
        'bt_macro_save
        '
        Me.bt_macro_save.Location = New System.Drawing.Point(103, 34)
        Me.bt_macro_save.Name = "bt_macro_save"
        Me.bt_macro_save.Size = New System.Drawing.Size(75, 23)
        Me.bt_macro_save.TabIndex = 5
        Me.bt_macro_save.Text = "Save"
        Me.bt_macro_save.UseVisualStyleBackColor = True
        '
        'bt_macro_load
        '
        Me.bt_macro_load.Location = New System.Drawing.Point(22, 34)
        Me.bt_macro_load.Name = "bt_macro_load"
        Me.bt_macro_load.Size = New System.Drawing.Size(75, 23)
        Me.bt_macro_load.TabIndex = 4
        Me.bt_macro_load.Text = "Load"
        Me.bt_macro_load.UseVisualStyleBackColor = True
        '
        'bt_send_all
        '
        Me.bt_send_all.Location = New System.Drawing.Point(319, 84)
        Me.bt_send_all.Name = "bt_send_all"
        Me.bt_send_all.Size = New System.Drawing.Size(75, 23)
        Me.bt_send_all.TabIndex = 9
        Me.bt_send_all.Text = "Send all"
        Me.bt_send_all.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Command hint"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Command"
        '
        'Macros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(410, 225)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Macros"
        Me.ShowIcon = False
        Me.Text = "Macros"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_macro_def As System.Windows.Forms.ComboBox
    Friend WithEvents bt_macro_send As System.Windows.Forms.Button
    Friend WithEvents cmb_macro_cmd As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_firmware As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents bt_macro_save As System.Windows.Forms.Button
    Friend WithEvents bt_macro_load As System.Windows.Forms.Button
    Friend WithEvents bt_send_all As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
