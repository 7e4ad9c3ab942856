<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Image_sensor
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
        Me.tab_sensor_settings = New System.Windows.Forms.TabControl()
        Me.tb_uv_vis = New System.Windows.Forms.TabPage()
        Me.gb_oversampling_uv_vis = New System.Windows.Forms.GroupBox()
        Me.cmb_oversampling_uv_vis = New System.Windows.Forms.ComboBox()
        Me.gb_pixel_binning_uv_vis = New System.Windows.Forms.GroupBox()
        Me.cmb_pixel_binning_uv_vis = New System.Windows.Forms.ComboBox()
        Me.tb_nir = New System.Windows.Forms.TabPage()
        Me.gb_oversampling_nir = New System.Windows.Forms.GroupBox()
        Me.cmb_oversampling_nir = New System.Windows.Forms.ComboBox()
        Me.gb_pixel_binning_nir = New System.Windows.Forms.GroupBox()
        Me.cmb_pixel_binning_nir = New System.Windows.Forms.ComboBox()
        Me.bt_flash = New System.Windows.Forms.Button()
        Me.tab_sensor_settings.SuspendLayout()
        Me.tb_uv_vis.SuspendLayout()
        Me.gb_oversampling_uv_vis.SuspendLayout()
        Me.gb_pixel_binning_uv_vis.SuspendLayout()
        Me.tb_nir.SuspendLayout()
        Me.gb_oversampling_nir.SuspendLayout()
        Me.gb_pixel_binning_nir.SuspendLayout()
        Me.SuspendLayout()
        '
        'tab_sensor_settings
        '
        Me.tab_sensor_settings.Controls.Add(Me.tb_uv_vis)
        Me.tab_sensor_settings.Controls.Add(Me.tb_nir)
        Me.tab_sensor_settings.Location = New System.Drawing.Point(12, 12)
        Me.tab_sensor_settings.Name = "tab_sensor_settings"
        Me.tab_sensor_settings.SelectedIndex = 0
        Me.tab_sensor_settings.Size = New System.Drawing.Size(338, 97)
        Me.tab_sensor_settings.TabIndex = 1
        '
        'tb_uv_vis
        '
        Me.tb_uv_vis.Controls.Add(Me.gb_oversampling_uv_vis)
        Me.tb_uv_vis.Controls.Add(Me.gb_pixel_binning_uv_vis)
        Me.tb_uv_vis.Location = New System.Drawing.Point(4, 22)
        Me.tb_uv_vis.Name = "tb_uv_vis"
        Me.tb_uv_vis.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_uv_vis.Size = New System.Drawing.Size(330, 71)
        Me.tb_uv_vis.TabIndex = 0
        Me.tb_uv_vis.Text = "UV/VIS"
        Me.tb_uv_vis.UseVisualStyleBackColor = True
        '
        'gb_oversampling_uv_vis
        '
        Me.gb_oversampling_uv_vis.Controls.Add(Me.cmb_oversampling_uv_vis)
        Me.gb_oversampling_uv_vis.Location = New System.Drawing.Point(168, 6)
        Me.gb_oversampling_uv_vis.Name = "gb_oversampling_uv_vis"
        Me.gb_oversampling_uv_vis.Size = New System.Drawing.Size(156, 60)
        Me.gb_oversampling_uv_vis.TabIndex = 1
        Me.gb_oversampling_uv_vis.TabStop = False
        Me.gb_oversampling_uv_vis.Text = "Oversampling"
        '
        'cmb_oversampling_uv_vis
        '
        Me.cmb_oversampling_uv_vis.FormattingEnabled = True
        Me.cmb_oversampling_uv_vis.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.cmb_oversampling_uv_vis.Location = New System.Drawing.Point(18, 24)
        Me.cmb_oversampling_uv_vis.Name = "cmb_oversampling_uv_vis"
        Me.cmb_oversampling_uv_vis.Size = New System.Drawing.Size(121, 21)
        Me.cmb_oversampling_uv_vis.TabIndex = 1
        '
        'gb_pixel_binning_uv_vis
        '
        Me.gb_pixel_binning_uv_vis.Controls.Add(Me.cmb_pixel_binning_uv_vis)
        Me.gb_pixel_binning_uv_vis.Location = New System.Drawing.Point(6, 6)
        Me.gb_pixel_binning_uv_vis.Name = "gb_pixel_binning_uv_vis"
        Me.gb_pixel_binning_uv_vis.Size = New System.Drawing.Size(156, 60)
        Me.gb_pixel_binning_uv_vis.TabIndex = 0
        Me.gb_pixel_binning_uv_vis.TabStop = False
        Me.gb_pixel_binning_uv_vis.Text = "Pixel binning"
        '
        'cmb_pixel_binning_uv_vis
        '
        Me.cmb_pixel_binning_uv_vis.FormattingEnabled = True
        Me.cmb_pixel_binning_uv_vis.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmb_pixel_binning_uv_vis.Location = New System.Drawing.Point(17, 24)
        Me.cmb_pixel_binning_uv_vis.Name = "cmb_pixel_binning_uv_vis"
        Me.cmb_pixel_binning_uv_vis.Size = New System.Drawing.Size(121, 21)
        Me.cmb_pixel_binning_uv_vis.TabIndex = 0
        '
        'tb_nir
        '
        Me.tb_nir.Controls.Add(Me.gb_oversampling_nir)
        Me.tb_nir.Controls.Add(Me.gb_pixel_binning_nir)
        Me.tb_nir.Location = New System.Drawing.Point(4, 22)
        Me.tb_nir.Name = "tb_nir"
        Me.tb_nir.Padding = New System.Windows.Forms.Padding(3)
        Me.tb_nir.Size = New System.Drawing.Size(330, 109)
        Me.tb_nir.TabIndex = 1
        Me.tb_nir.Text = "NIR"
        Me.tb_nir.UseVisualStyleBackColor = True
        '
        'gb_oversampling_nir
        '
        Me.gb_oversampling_nir.Controls.Add(Me.cmb_oversampling_nir)
        Me.gb_oversampling_nir.Location = New System.Drawing.Point(168, 5)
        Me.gb_oversampling_nir.Name = "gb_oversampling_nir"
        Me.gb_oversampling_nir.Size = New System.Drawing.Size(156, 60)
        Me.gb_oversampling_nir.TabIndex = 3
        Me.gb_oversampling_nir.TabStop = False
        Me.gb_oversampling_nir.Text = "Oversampling"
        '
        'cmb_oversampling_nir
        '
        Me.cmb_oversampling_nir.FormattingEnabled = True
        Me.cmb_oversampling_nir.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.cmb_oversampling_nir.Location = New System.Drawing.Point(18, 24)
        Me.cmb_oversampling_nir.Name = "cmb_oversampling_nir"
        Me.cmb_oversampling_nir.Size = New System.Drawing.Size(121, 21)
        Me.cmb_oversampling_nir.TabIndex = 1
        '
        'gb_pixel_binning_nir
        '
        Me.gb_pixel_binning_nir.Controls.Add(Me.cmb_pixel_binning_nir)
        Me.gb_pixel_binning_nir.Location = New System.Drawing.Point(6, 5)
        Me.gb_pixel_binning_nir.Name = "gb_pixel_binning_nir"
        Me.gb_pixel_binning_nir.Size = New System.Drawing.Size(156, 60)
        Me.gb_pixel_binning_nir.TabIndex = 2
        Me.gb_pixel_binning_nir.TabStop = False
        Me.gb_pixel_binning_nir.Text = "Pixel binning"
        '
        'cmb_pixel_binning_nir
        '
        Me.cmb_pixel_binning_nir.FormattingEnabled = True
        Me.cmb_pixel_binning_nir.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmb_pixel_binning_nir.Location = New System.Drawing.Point(17, 24)
        Me.cmb_pixel_binning_nir.Name = "cmb_pixel_binning_nir"
        Me.cmb_pixel_binning_nir.Size = New System.Drawing.Size(121, 21)
        Me.cmb_pixel_binning_nir.TabIndex = 0
        '
        'bt_flash
        '
        Me.bt_flash.Location = New System.Drawing.Point(144, 124)
        Me.bt_flash.Name = "bt_flash"
        Me.bt_flash.Size = New System.Drawing.Size(75, 23)
        Me.bt_flash.TabIndex = 2
        Me.bt_flash.Text = "Flash"
        Me.bt_flash.UseVisualStyleBackColor = True
        '
        'Image_sensor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(359, 159)
        Me.Controls.Add(Me.bt_flash)
        Me.Controls.Add(Me.tab_sensor_settings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Image_sensor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Image sensor"
        Me.tab_sensor_settings.ResumeLayout(False)
        Me.tb_uv_vis.ResumeLayout(False)
        Me.gb_oversampling_uv_vis.ResumeLayout(False)
        Me.gb_pixel_binning_uv_vis.ResumeLayout(False)
        Me.tb_nir.ResumeLayout(False)
        Me.gb_oversampling_nir.ResumeLayout(False)
        Me.gb_pixel_binning_nir.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tab_sensor_settings As System.Windows.Forms.TabControl
    Friend WithEvents tb_uv_vis As System.Windows.Forms.TabPage
    Friend WithEvents tb_nir As System.Windows.Forms.TabPage
    Friend WithEvents gb_oversampling_uv_vis As System.Windows.Forms.GroupBox
    Friend WithEvents gb_pixel_binning_uv_vis As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_oversampling_uv_vis As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_pixel_binning_uv_vis As System.Windows.Forms.ComboBox
    Friend WithEvents gb_oversampling_nir As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_oversampling_nir As System.Windows.Forms.ComboBox
    Friend WithEvents gb_pixel_binning_nir As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_pixel_binning_nir As System.Windows.Forms.ComboBox
    Friend WithEvents bt_flash As System.Windows.Forms.Button
End Class
