<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Temperature_control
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.gb_dect_temp_display = New System.Windows.Forms.GroupBox()
        Me.tb_actual_temp = New System.Windows.Forms.TextBox()
        Me.tb_nominal_temp = New System.Windows.Forms.TextBox()
        Me.lb_actual_temp = New System.Windows.Forms.Label()
        Me.lb_nominal_temp = New System.Windows.Forms.Label()
        Me.gb_temp_readout = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tb_temperature_time_inteval = New System.Windows.Forms.TextBox()
        Me.readout_interval = New System.Windows.Forms.Label()
        Me.cb_temp_readout_on = New System.Windows.Forms.CheckBox()
        Me.gb_control = New System.Windows.Forms.GroupBox()
        Me.cb_temp_control_on = New System.Windows.Forms.CheckBox()
        Me.gb_temp_log = New System.Windows.Forms.GroupBox()
        Me.lb_auto_backup = New System.Windows.Forms.Label()
        Me.temp_log_auto_save = New System.Windows.Forms.TextBox()
        Me.bt_clear_log = New System.Windows.Forms.Button()
        Me.bt_show_log = New System.Windows.Forms.Button()
        Me.chb_temp_log = New System.Windows.Forms.CheckBox()
        Me.TempDisplGroupBox = New System.Windows.Forms.GroupBox()
        Me.infoDisplayLabel = New System.Windows.Forms.Label()
        Me.limitTempTextBox = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gb_dect_temp_display.SuspendLayout()
        Me.gb_temp_readout.SuspendLayout()
        Me.gb_control.SuspendLayout()
        Me.gb_temp_log.SuspendLayout()
        Me.TempDisplGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(13, 309)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(429, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(62, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(277, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'gb_dect_temp_display
        '
        Me.gb_dect_temp_display.Controls.Add(Me.tb_actual_temp)
        Me.gb_dect_temp_display.Controls.Add(Me.tb_nominal_temp)
        Me.gb_dect_temp_display.Controls.Add(Me.lb_actual_temp)
        Me.gb_dect_temp_display.Controls.Add(Me.lb_nominal_temp)
        Me.gb_dect_temp_display.Location = New System.Drawing.Point(16, 15)
        Me.gb_dect_temp_display.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_dect_temp_display.Name = "gb_dect_temp_display"
        Me.gb_dect_temp_display.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_dect_temp_display.Size = New System.Drawing.Size(191, 143)
        Me.gb_dect_temp_display.TabIndex = 5
        Me.gb_dect_temp_display.TabStop = False
        Me.gb_dect_temp_display.Text = "Detector temperature"
        '
        'tb_actual_temp
        '
        Me.tb_actual_temp.Location = New System.Drawing.Point(25, 101)
        Me.tb_actual_temp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tb_actual_temp.Name = "tb_actual_temp"
        Me.tb_actual_temp.ReadOnly = True
        Me.tb_actual_temp.Size = New System.Drawing.Size(132, 22)
        Me.tb_actual_temp.TabIndex = 3
        Me.tb_actual_temp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_nominal_temp
        '
        Me.tb_nominal_temp.Location = New System.Drawing.Point(25, 48)
        Me.tb_nominal_temp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tb_nominal_temp.Name = "tb_nominal_temp"
        Me.tb_nominal_temp.Size = New System.Drawing.Size(132, 22)
        Me.tb_nominal_temp.TabIndex = 2
        Me.tb_nominal_temp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lb_actual_temp
        '
        Me.lb_actual_temp.AutoSize = True
        Me.lb_actual_temp.Location = New System.Drawing.Point(29, 81)
        Me.lb_actual_temp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_actual_temp.Name = "lb_actual_temp"
        Me.lb_actual_temp.Size = New System.Drawing.Size(85, 17)
        Me.lb_actual_temp.TabIndex = 1
        Me.lb_actual_temp.Text = "Actual value"
        '
        'lb_nominal_temp
        '
        Me.lb_nominal_temp.AutoSize = True
        Me.lb_nominal_temp.Location = New System.Drawing.Point(29, 27)
        Me.lb_nominal_temp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_nominal_temp.Name = "lb_nominal_temp"
        Me.lb_nominal_temp.Size = New System.Drawing.Size(97, 17)
        Me.lb_nominal_temp.TabIndex = 0
        Me.lb_nominal_temp.Text = "Nominal value"
        '
        'gb_temp_readout
        '
        Me.gb_temp_readout.Controls.Add(Me.Label1)
        Me.gb_temp_readout.Controls.Add(Me.tb_temperature_time_inteval)
        Me.gb_temp_readout.Controls.Add(Me.readout_interval)
        Me.gb_temp_readout.Controls.Add(Me.cb_temp_readout_on)
        Me.gb_temp_readout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_temp_readout.Location = New System.Drawing.Point(227, 78)
        Me.gb_temp_readout.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_temp_readout.Name = "gb_temp_readout"
        Me.gb_temp_readout.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_temp_readout.Size = New System.Drawing.Size(219, 80)
        Me.gb_temp_readout.TabIndex = 4
        Me.gb_temp_readout.TabStop = False
        Me.gb_temp_readout.Text = "Auto temperature readout"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(148, 49)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Seconds"
        '
        'tb_temperature_time_inteval
        '
        Me.tb_temperature_time_inteval.Location = New System.Drawing.Point(75, 46)
        Me.tb_temperature_time_inteval.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tb_temperature_time_inteval.Name = "tb_temperature_time_inteval"
        Me.tb_temperature_time_inteval.Size = New System.Drawing.Size(68, 23)
        Me.tb_temperature_time_inteval.TabIndex = 3
        Me.tb_temperature_time_inteval.Text = "5"
        Me.tb_temperature_time_inteval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'readout_interval
        '
        Me.readout_interval.AutoSize = True
        Me.readout_interval.Location = New System.Drawing.Point(79, 25)
        Me.readout_interval.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.readout_interval.Name = "readout_interval"
        Me.readout_interval.Size = New System.Drawing.Size(54, 17)
        Me.readout_interval.TabIndex = 2
        Me.readout_interval.Text = "Interval"
        '
        'cb_temp_readout_on
        '
        Me.cb_temp_readout_on.AutoSize = True
        Me.cb_temp_readout_on.Location = New System.Drawing.Point(20, 49)
        Me.cb_temp_readout_on.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cb_temp_readout_on.Name = "cb_temp_readout_on"
        Me.cb_temp_readout_on.Size = New System.Drawing.Size(49, 21)
        Me.cb_temp_readout_on.TabIndex = 1
        Me.cb_temp_readout_on.Text = "On"
        Me.cb_temp_readout_on.UseVisualStyleBackColor = True
        '
        'gb_control
        '
        Me.gb_control.Controls.Add(Me.cb_temp_control_on)
        Me.gb_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_control.Location = New System.Drawing.Point(227, 15)
        Me.gb_control.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_control.Name = "gb_control"
        Me.gb_control.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_control.Size = New System.Drawing.Size(219, 55)
        Me.gb_control.TabIndex = 3
        Me.gb_control.TabStop = False
        Me.gb_control.Text = "Control"
        '
        'cb_temp_control_on
        '
        Me.cb_temp_control_on.AutoSize = True
        Me.cb_temp_control_on.Location = New System.Drawing.Point(73, 21)
        Me.cb_temp_control_on.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cb_temp_control_on.Name = "cb_temp_control_on"
        Me.cb_temp_control_on.Size = New System.Drawing.Size(49, 21)
        Me.cb_temp_control_on.TabIndex = 0
        Me.cb_temp_control_on.Text = "On"
        Me.cb_temp_control_on.UseVisualStyleBackColor = True
        '
        'gb_temp_log
        '
        Me.gb_temp_log.Controls.Add(Me.lb_auto_backup)
        Me.gb_temp_log.Controls.Add(Me.temp_log_auto_save)
        Me.gb_temp_log.Controls.Add(Me.bt_clear_log)
        Me.gb_temp_log.Controls.Add(Me.bt_show_log)
        Me.gb_temp_log.Controls.Add(Me.chb_temp_log)
        Me.gb_temp_log.Location = New System.Drawing.Point(16, 225)
        Me.gb_temp_log.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_temp_log.Name = "gb_temp_log"
        Me.gb_temp_log.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gb_temp_log.Size = New System.Drawing.Size(430, 65)
        Me.gb_temp_log.TabIndex = 6
        Me.gb_temp_log.TabStop = False
        Me.gb_temp_log.Text = "Temperature log"
        '
        'lb_auto_backup
        '
        Me.lb_auto_backup.AutoSize = True
        Me.lb_auto_backup.Location = New System.Drawing.Point(316, 17)
        Me.lb_auto_backup.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_auto_backup.Name = "lb_auto_backup"
        Me.lb_auto_backup.Size = New System.Drawing.Size(87, 17)
        Me.lb_auto_backup.TabIndex = 5
        Me.lb_auto_backup.Text = "Auto backup"
        '
        'temp_log_auto_save
        '
        Me.temp_log_auto_save.Location = New System.Drawing.Point(328, 37)
        Me.temp_log_auto_save.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.temp_log_auto_save.Name = "temp_log_auto_save"
        Me.temp_log_auto_save.Size = New System.Drawing.Size(67, 22)
        Me.temp_log_auto_save.TabIndex = 4
        Me.temp_log_auto_save.Text = "100"
        Me.temp_log_auto_save.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bt_clear_log
        '
        Me.bt_clear_log.Location = New System.Drawing.Point(219, 32)
        Me.bt_clear_log.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.bt_clear_log.Name = "bt_clear_log"
        Me.bt_clear_log.Size = New System.Drawing.Size(79, 28)
        Me.bt_clear_log.TabIndex = 3
        Me.bt_clear_log.Text = "Clear log"
        Me.bt_clear_log.UseVisualStyleBackColor = True
        '
        'bt_show_log
        '
        Me.bt_show_log.Location = New System.Drawing.Point(109, 32)
        Me.bt_show_log.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.bt_show_log.Name = "bt_show_log"
        Me.bt_show_log.Size = New System.Drawing.Size(79, 28)
        Me.bt_show_log.TabIndex = 2
        Me.bt_show_log.Text = "Show log"
        Me.bt_show_log.UseVisualStyleBackColor = True
        '
        'chb_temp_log
        '
        Me.chb_temp_log.AutoSize = True
        Me.chb_temp_log.Location = New System.Drawing.Point(25, 39)
        Me.chb_temp_log.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chb_temp_log.Name = "chb_temp_log"
        Me.chb_temp_log.Size = New System.Drawing.Size(49, 21)
        Me.chb_temp_log.TabIndex = 1
        Me.chb_temp_log.Text = "On"
        Me.chb_temp_log.UseVisualStyleBackColor = True
        '
        'TempDisplGroupBox
        '
        Me.TempDisplGroupBox.Controls.Add(Me.limitTempTextBox)
        Me.TempDisplGroupBox.Controls.Add(Me.infoDisplayLabel)
        Me.TempDisplGroupBox.Location = New System.Drawing.Point(16, 166)
        Me.TempDisplGroupBox.Name = "TempDisplGroupBox"
        Me.TempDisplGroupBox.Size = New System.Drawing.Size(430, 52)
        Me.TempDisplGroupBox.TabIndex = 7
        Me.TempDisplGroupBox.TabStop = False
        Me.TempDisplGroupBox.Text = "Temperature warner start"
        '
        'infoDisplayLabel
        '
        Me.infoDisplayLabel.AutoSize = True
        Me.infoDisplayLabel.Location = New System.Drawing.Point(232, 29)
        Me.infoDisplayLabel.Name = "infoDisplayLabel"
        Me.infoDisplayLabel.Size = New System.Drawing.Size(23, 17)
        Me.infoDisplayLabel.TabIndex = 0
        Me.infoDisplayLabel.Text = "°C"
        '
        'limitTempTextBox
        '
        Me.limitTempTextBox.Location = New System.Drawing.Point(211, 26)
        Me.limitTempTextBox.Name = "limitTempTextBox"
        Me.limitTempTextBox.ReadOnly = True
        Me.limitTempTextBox.Size = New System.Drawing.Size(23, 22)
        Me.limitTempTextBox.TabIndex = 1
        Me.limitTempTextBox.Text = "49"
        '
        'Temperature_control
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(460, 359)
        Me.Controls.Add(Me.TempDisplGroupBox)
        Me.Controls.Add(Me.gb_temp_log)
        Me.Controls.Add(Me.gb_dect_temp_display)
        Me.Controls.Add(Me.gb_temp_readout)
        Me.Controls.Add(Me.gb_control)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Temperature_control"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Temperature control"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gb_dect_temp_display.ResumeLayout(False)
        Me.gb_dect_temp_display.PerformLayout()
        Me.gb_temp_readout.ResumeLayout(False)
        Me.gb_temp_readout.PerformLayout()
        Me.gb_control.ResumeLayout(False)
        Me.gb_control.PerformLayout()
        Me.gb_temp_log.ResumeLayout(False)
        Me.gb_temp_log.PerformLayout()
        Me.TempDisplGroupBox.ResumeLayout(False)
        Me.TempDisplGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents gb_dect_temp_display As System.Windows.Forms.GroupBox
    Friend WithEvents tb_actual_temp As System.Windows.Forms.TextBox
    Friend WithEvents tb_nominal_temp As System.Windows.Forms.TextBox
    Friend WithEvents lb_actual_temp As System.Windows.Forms.Label
    Friend WithEvents lb_nominal_temp As System.Windows.Forms.Label
    Friend WithEvents gb_temp_readout As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_temperature_time_inteval As System.Windows.Forms.TextBox
    Friend WithEvents readout_interval As System.Windows.Forms.Label
    Friend WithEvents cb_temp_readout_on As System.Windows.Forms.CheckBox
    Friend WithEvents gb_control As System.Windows.Forms.GroupBox
    Friend WithEvents cb_temp_control_on As System.Windows.Forms.CheckBox
    Friend WithEvents gb_temp_log As System.Windows.Forms.GroupBox
    Friend WithEvents chb_temp_log As System.Windows.Forms.CheckBox
    Friend WithEvents bt_clear_log As System.Windows.Forms.Button
    Friend WithEvents bt_show_log As System.Windows.Forms.Button
    Friend WithEvents temp_log_auto_save As System.Windows.Forms.TextBox
    Friend WithEvents lb_auto_backup As System.Windows.Forms.Label
    Friend WithEvents TempDisplGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents infoDisplayLabel As System.Windows.Forms.Label
    Friend WithEvents limitTempTextBox As System.Windows.Forms.TextBox

End Class
