<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class graph_formatting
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
        Me.chb_auto_color_on = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gb_yaxis_range = New System.Windows.Forms.GroupBox()
        Me.chb_yaxis_step = New System.Windows.Forms.CheckBox()
        Me.tb_yaxis_step = New System.Windows.Forms.TextBox()
        Me.gb_yaxis_step = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chb_xaxis_range = New System.Windows.Forms.CheckBox()
        Me.gb_yaxis = New System.Windows.Forms.GroupBox()
        Me.gb_yaxis_no_format = New System.Windows.Forms.GroupBox()
        Me.lb_decimal_pt = New System.Windows.Forms.Label()
        Me.lb_Style = New System.Windows.Forms.Label()
        Me.cb_yaxis_decimal_places = New System.Windows.Forms.ComboBox()
        Me.cb_yaxis_style = New System.Windows.Forms.ComboBox()
        Me.cb_yaxis_no_format = New System.Windows.Forms.CheckBox()
        Me.gb_yaxis_title = New System.Windows.Forms.GroupBox()
        Me.cb_yaxis_title = New System.Windows.Forms.CheckBox()
        Me.tb_yaxis_title = New System.Windows.Forms.TextBox()
        Me.gb_y_axis_range = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tb_yaxis_max = New System.Windows.Forms.TextBox()
        Me.tb_yaxis_min = New System.Windows.Forms.TextBox()
        Me.chb_yaxis_range = New System.Windows.Forms.CheckBox()
        Me.tb_xaxis_max = New System.Windows.Forms.TextBox()
        Me.gb_x_axis_range = New System.Windows.Forms.GroupBox()
        Me.tb_xaxis_min = New System.Windows.Forms.TextBox()
        Me.chb_xaxis_step = New System.Windows.Forms.CheckBox()
        Me.tb_xaxis_step = New System.Windows.Forms.TextBox()
        Me.gb_xaxis_step = New System.Windows.Forms.GroupBox()
        Me.gb_x_axis = New System.Windows.Forms.GroupBox()
        Me.gb_xaxis_no_format = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cb_xaxis_decimal_places = New System.Windows.Forms.ComboBox()
        Me.cb_xaxis_style = New System.Windows.Forms.ComboBox()
        Me.cb_xaxis_no_format = New System.Windows.Forms.CheckBox()
        Me.gb_xaxis_title = New System.Windows.Forms.GroupBox()
        Me.cb_xaxis_title = New System.Windows.Forms.CheckBox()
        Me.tb_xaxis_title = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gb_autocolor_mode = New System.Windows.Forms.GroupBox()
        Me.gb_font = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.bt_font = New System.Windows.Forms.Button()
        Me.tb_font_size = New System.Windows.Forms.TextBox()
        Me.tb_font_type = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gb_yaxis_range.SuspendLayout()
        Me.gb_yaxis_step.SuspendLayout()
        Me.gb_yaxis.SuspendLayout()
        Me.gb_yaxis_no_format.SuspendLayout()
        Me.gb_yaxis_title.SuspendLayout()
        Me.gb_y_axis_range.SuspendLayout()
        Me.gb_x_axis_range.SuspendLayout()
        Me.gb_xaxis_step.SuspendLayout()
        Me.gb_x_axis.SuspendLayout()
        Me.gb_xaxis_no_format.SuspendLayout()
        Me.gb_xaxis_title.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gb_autocolor_mode.SuspendLayout()
        Me.gb_font.SuspendLayout()
        Me.SuspendLayout()
        '
        'chb_auto_color_on
        '
        Me.chb_auto_color_on.AutoSize = True
        Me.chb_auto_color_on.Location = New System.Drawing.Point(26, 46)
        Me.chb_auto_color_on.Name = "chb_auto_color_on"
        Me.chb_auto_color_on.Size = New System.Drawing.Size(40, 17)
        Me.chb_auto_color_on.TabIndex = 5
        Me.chb_auto_color_on.Text = "On"
        Me.chb_auto_color_on.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(148, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Max"
        '
        'gb_yaxis_range
        '
        Me.gb_yaxis_range.Controls.Add(Me.Label1)
        Me.gb_yaxis_range.Location = New System.Drawing.Point(6, 19)
        Me.gb_yaxis_range.Name = "gb_yaxis_range"
        Me.gb_yaxis_range.Size = New System.Drawing.Size(227, 91)
        Me.gb_yaxis_range.TabIndex = 2
        Me.gb_yaxis_range.TabStop = False
        Me.gb_yaxis_range.Text = "Range"
        '
        'chb_yaxis_step
        '
        Me.chb_yaxis_step.AutoSize = True
        Me.chb_yaxis_step.Location = New System.Drawing.Point(17, 68)
        Me.chb_yaxis_step.Name = "chb_yaxis_step"
        Me.chb_yaxis_step.Size = New System.Drawing.Size(48, 17)
        Me.chb_yaxis_step.TabIndex = 3
        Me.chb_yaxis_step.Text = "Auto"
        Me.chb_yaxis_step.UseVisualStyleBackColor = True
        '
        'tb_yaxis_step
        '
        Me.tb_yaxis_step.Location = New System.Drawing.Point(17, 34)
        Me.tb_yaxis_step.Name = "tb_yaxis_step"
        Me.tb_yaxis_step.Size = New System.Drawing.Size(70, 20)
        Me.tb_yaxis_step.TabIndex = 2
        Me.tb_yaxis_step.Text = "1000"
        Me.tb_yaxis_step.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_yaxis_step
        '
        Me.gb_yaxis_step.Controls.Add(Me.chb_yaxis_step)
        Me.gb_yaxis_step.Controls.Add(Me.tb_yaxis_step)
        Me.gb_yaxis_step.Location = New System.Drawing.Point(239, 19)
        Me.gb_yaxis_step.Name = "gb_yaxis_step"
        Me.gb_yaxis_step.Size = New System.Drawing.Size(104, 91)
        Me.gb_yaxis_step.TabIndex = 3
        Me.gb_yaxis_step.TabStop = False
        Me.gb_yaxis_step.Text = "Steps"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(148, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Max"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(44, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Min"
        '
        'chb_xaxis_range
        '
        Me.chb_xaxis_range.AutoSize = True
        Me.chb_xaxis_range.Location = New System.Drawing.Point(20, 68)
        Me.chb_xaxis_range.Name = "chb_xaxis_range"
        Me.chb_xaxis_range.Size = New System.Drawing.Size(48, 17)
        Me.chb_xaxis_range.TabIndex = 2
        Me.chb_xaxis_range.Text = "Auto"
        Me.chb_xaxis_range.UseVisualStyleBackColor = True
        '
        'gb_yaxis
        '
        Me.gb_yaxis.Controls.Add(Me.gb_yaxis_no_format)
        Me.gb_yaxis.Controls.Add(Me.gb_yaxis_title)
        Me.gb_yaxis.Controls.Add(Me.gb_yaxis_step)
        Me.gb_yaxis.Controls.Add(Me.gb_y_axis_range)
        Me.gb_yaxis.Controls.Add(Me.gb_yaxis_range)
        Me.gb_yaxis.Location = New System.Drawing.Point(12, 143)
        Me.gb_yaxis.Name = "gb_yaxis"
        Me.gb_yaxis.Size = New System.Drawing.Size(809, 116)
        Me.gb_yaxis.TabIndex = 8
        Me.gb_yaxis.TabStop = False
        Me.gb_yaxis.Text = "Y-axis"
        '
        'gb_yaxis_no_format
        '
        Me.gb_yaxis_no_format.Controls.Add(Me.lb_decimal_pt)
        Me.gb_yaxis_no_format.Controls.Add(Me.lb_Style)
        Me.gb_yaxis_no_format.Controls.Add(Me.cb_yaxis_decimal_places)
        Me.gb_yaxis_no_format.Controls.Add(Me.cb_yaxis_style)
        Me.gb_yaxis_no_format.Controls.Add(Me.cb_yaxis_no_format)
        Me.gb_yaxis_no_format.Location = New System.Drawing.Point(531, 19)
        Me.gb_yaxis_no_format.Name = "gb_yaxis_no_format"
        Me.gb_yaxis_no_format.Size = New System.Drawing.Size(272, 91)
        Me.gb_yaxis_no_format.TabIndex = 6
        Me.gb_yaxis_no_format.TabStop = False
        Me.gb_yaxis_no_format.Text = "Number format"
        '
        'lb_decimal_pt
        '
        Me.lb_decimal_pt.AutoSize = True
        Me.lb_decimal_pt.Location = New System.Drawing.Point(165, 17)
        Me.lb_decimal_pt.Name = "lb_decimal_pt"
        Me.lb_decimal_pt.Size = New System.Drawing.Size(79, 13)
        Me.lb_decimal_pt.TabIndex = 6
        Me.lb_decimal_pt.Text = "Decimal places"
        '
        'lb_Style
        '
        Me.lb_Style.AutoSize = True
        Me.lb_Style.Location = New System.Drawing.Point(62, 17)
        Me.lb_Style.Name = "lb_Style"
        Me.lb_Style.Size = New System.Drawing.Size(30, 13)
        Me.lb_Style.TabIndex = 5
        Me.lb_Style.Text = "Style"
        '
        'cb_yaxis_decimal_places
        '
        Me.cb_yaxis_decimal_places.FormattingEnabled = True
        Me.cb_yaxis_decimal_places.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cb_yaxis_decimal_places.Location = New System.Drawing.Point(165, 33)
        Me.cb_yaxis_decimal_places.Name = "cb_yaxis_decimal_places"
        Me.cb_yaxis_decimal_places.Size = New System.Drawing.Size(78, 21)
        Me.cb_yaxis_decimal_places.TabIndex = 5
        '
        'cb_yaxis_style
        '
        Me.cb_yaxis_style.FormattingEnabled = True
        Me.cb_yaxis_style.Items.AddRange(New Object() {"Number", "Scientific"})
        Me.cb_yaxis_style.Location = New System.Drawing.Point(17, 33)
        Me.cb_yaxis_style.Name = "cb_yaxis_style"
        Me.cb_yaxis_style.Size = New System.Drawing.Size(121, 21)
        Me.cb_yaxis_style.TabIndex = 4
        '
        'cb_yaxis_no_format
        '
        Me.cb_yaxis_no_format.AutoSize = True
        Me.cb_yaxis_no_format.Location = New System.Drawing.Point(17, 68)
        Me.cb_yaxis_no_format.Name = "cb_yaxis_no_format"
        Me.cb_yaxis_no_format.Size = New System.Drawing.Size(48, 17)
        Me.cb_yaxis_no_format.TabIndex = 3
        Me.cb_yaxis_no_format.Text = "Auto"
        Me.cb_yaxis_no_format.UseVisualStyleBackColor = True
        '
        'gb_yaxis_title
        '
        Me.gb_yaxis_title.Controls.Add(Me.cb_yaxis_title)
        Me.gb_yaxis_title.Controls.Add(Me.tb_yaxis_title)
        Me.gb_yaxis_title.Location = New System.Drawing.Point(349, 19)
        Me.gb_yaxis_title.Name = "gb_yaxis_title"
        Me.gb_yaxis_title.Size = New System.Drawing.Size(176, 91)
        Me.gb_yaxis_title.TabIndex = 5
        Me.gb_yaxis_title.TabStop = False
        Me.gb_yaxis_title.Text = "Title"
        '
        'cb_yaxis_title
        '
        Me.cb_yaxis_title.AutoSize = True
        Me.cb_yaxis_title.Location = New System.Drawing.Point(17, 68)
        Me.cb_yaxis_title.Name = "cb_yaxis_title"
        Me.cb_yaxis_title.Size = New System.Drawing.Size(48, 17)
        Me.cb_yaxis_title.TabIndex = 3
        Me.cb_yaxis_title.Text = "Auto"
        Me.cb_yaxis_title.UseVisualStyleBackColor = True
        '
        'tb_yaxis_title
        '
        Me.tb_yaxis_title.Location = New System.Drawing.Point(13, 34)
        Me.tb_yaxis_title.Name = "tb_yaxis_title"
        Me.tb_yaxis_title.Size = New System.Drawing.Size(153, 20)
        Me.tb_yaxis_title.TabIndex = 2
        Me.tb_yaxis_title.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_y_axis_range
        '
        Me.gb_y_axis_range.Controls.Add(Me.Label5)
        Me.gb_y_axis_range.Controls.Add(Me.tb_yaxis_max)
        Me.gb_y_axis_range.Controls.Add(Me.Label6)
        Me.gb_y_axis_range.Controls.Add(Me.tb_yaxis_min)
        Me.gb_y_axis_range.Controls.Add(Me.chb_yaxis_range)
        Me.gb_y_axis_range.Location = New System.Drawing.Point(6, 19)
        Me.gb_y_axis_range.Name = "gb_y_axis_range"
        Me.gb_y_axis_range.Size = New System.Drawing.Size(227, 91)
        Me.gb_y_axis_range.TabIndex = 2
        Me.gb_y_axis_range.TabStop = False
        Me.gb_y_axis_range.Text = "Range"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(148, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Max"
        '
        'tb_yaxis_max
        '
        Me.tb_yaxis_max.Location = New System.Drawing.Point(126, 34)
        Me.tb_yaxis_max.Name = "tb_yaxis_max"
        Me.tb_yaxis_max.Size = New System.Drawing.Size(70, 20)
        Me.tb_yaxis_max.TabIndex = 1
        Me.tb_yaxis_max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_yaxis_min
        '
        Me.tb_yaxis_min.Location = New System.Drawing.Point(21, 34)
        Me.tb_yaxis_min.Name = "tb_yaxis_min"
        Me.tb_yaxis_min.Size = New System.Drawing.Size(70, 20)
        Me.tb_yaxis_min.TabIndex = 0
        Me.tb_yaxis_min.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chb_yaxis_range
        '
        Me.chb_yaxis_range.AutoSize = True
        Me.chb_yaxis_range.Location = New System.Drawing.Point(21, 68)
        Me.chb_yaxis_range.Name = "chb_yaxis_range"
        Me.chb_yaxis_range.Size = New System.Drawing.Size(48, 17)
        Me.chb_yaxis_range.TabIndex = 2
        Me.chb_yaxis_range.Text = "Auto"
        Me.chb_yaxis_range.UseVisualStyleBackColor = True
        '
        'tb_xaxis_max
        '
        Me.tb_xaxis_max.Location = New System.Drawing.Point(126, 34)
        Me.tb_xaxis_max.Name = "tb_xaxis_max"
        Me.tb_xaxis_max.Size = New System.Drawing.Size(70, 20)
        Me.tb_xaxis_max.TabIndex = 1
        Me.tb_xaxis_max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_x_axis_range
        '
        Me.gb_x_axis_range.Controls.Add(Me.Label3)
        Me.gb_x_axis_range.Controls.Add(Me.Label2)
        Me.gb_x_axis_range.Controls.Add(Me.chb_xaxis_range)
        Me.gb_x_axis_range.Controls.Add(Me.tb_xaxis_max)
        Me.gb_x_axis_range.Controls.Add(Me.tb_xaxis_min)
        Me.gb_x_axis_range.Location = New System.Drawing.Point(6, 19)
        Me.gb_x_axis_range.Name = "gb_x_axis_range"
        Me.gb_x_axis_range.Size = New System.Drawing.Size(227, 91)
        Me.gb_x_axis_range.TabIndex = 2
        Me.gb_x_axis_range.TabStop = False
        Me.gb_x_axis_range.Text = "Range"
        '
        'tb_xaxis_min
        '
        Me.tb_xaxis_min.Location = New System.Drawing.Point(21, 34)
        Me.tb_xaxis_min.Name = "tb_xaxis_min"
        Me.tb_xaxis_min.Size = New System.Drawing.Size(70, 20)
        Me.tb_xaxis_min.TabIndex = 0
        Me.tb_xaxis_min.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chb_xaxis_step
        '
        Me.chb_xaxis_step.AutoSize = True
        Me.chb_xaxis_step.Location = New System.Drawing.Point(17, 68)
        Me.chb_xaxis_step.Name = "chb_xaxis_step"
        Me.chb_xaxis_step.Size = New System.Drawing.Size(48, 17)
        Me.chb_xaxis_step.TabIndex = 3
        Me.chb_xaxis_step.Text = "Auto"
        Me.chb_xaxis_step.UseVisualStyleBackColor = True
        '
        'tb_xaxis_step
        '
        Me.tb_xaxis_step.Location = New System.Drawing.Point(17, 34)
        Me.tb_xaxis_step.Name = "tb_xaxis_step"
        Me.tb_xaxis_step.Size = New System.Drawing.Size(70, 20)
        Me.tb_xaxis_step.TabIndex = 2
        Me.tb_xaxis_step.Text = "100"
        Me.tb_xaxis_step.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_xaxis_step
        '
        Me.gb_xaxis_step.Controls.Add(Me.chb_xaxis_step)
        Me.gb_xaxis_step.Controls.Add(Me.tb_xaxis_step)
        Me.gb_xaxis_step.Location = New System.Drawing.Point(239, 19)
        Me.gb_xaxis_step.Name = "gb_xaxis_step"
        Me.gb_xaxis_step.Size = New System.Drawing.Size(104, 91)
        Me.gb_xaxis_step.TabIndex = 3
        Me.gb_xaxis_step.TabStop = False
        Me.gb_xaxis_step.Text = "Steps"
        '
        'gb_x_axis
        '
        Me.gb_x_axis.Controls.Add(Me.gb_xaxis_no_format)
        Me.gb_x_axis.Controls.Add(Me.gb_xaxis_title)
        Me.gb_x_axis.Controls.Add(Me.gb_xaxis_step)
        Me.gb_x_axis.Controls.Add(Me.gb_x_axis_range)
        Me.gb_x_axis.Location = New System.Drawing.Point(12, 12)
        Me.gb_x_axis.Name = "gb_x_axis"
        Me.gb_x_axis.Size = New System.Drawing.Size(809, 116)
        Me.gb_x_axis.TabIndex = 7
        Me.gb_x_axis.TabStop = False
        Me.gb_x_axis.Text = "X-axis"
        '
        'gb_xaxis_no_format
        '
        Me.gb_xaxis_no_format.Controls.Add(Me.Label7)
        Me.gb_xaxis_no_format.Controls.Add(Me.Label8)
        Me.gb_xaxis_no_format.Controls.Add(Me.cb_xaxis_decimal_places)
        Me.gb_xaxis_no_format.Controls.Add(Me.cb_xaxis_style)
        Me.gb_xaxis_no_format.Controls.Add(Me.cb_xaxis_no_format)
        Me.gb_xaxis_no_format.Location = New System.Drawing.Point(531, 19)
        Me.gb_xaxis_no_format.Name = "gb_xaxis_no_format"
        Me.gb_xaxis_no_format.Size = New System.Drawing.Size(272, 91)
        Me.gb_xaxis_no_format.TabIndex = 7
        Me.gb_xaxis_no_format.TabStop = False
        Me.gb_xaxis_no_format.Text = "Number format"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(165, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Decimal places"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(62, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Style"
        '
        'cb_xaxis_decimal_places
        '
        Me.cb_xaxis_decimal_places.FormattingEnabled = True
        Me.cb_xaxis_decimal_places.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cb_xaxis_decimal_places.Location = New System.Drawing.Point(165, 33)
        Me.cb_xaxis_decimal_places.Name = "cb_xaxis_decimal_places"
        Me.cb_xaxis_decimal_places.Size = New System.Drawing.Size(78, 21)
        Me.cb_xaxis_decimal_places.TabIndex = 5
        '
        'cb_xaxis_style
        '
        Me.cb_xaxis_style.FormattingEnabled = True
        Me.cb_xaxis_style.Items.AddRange(New Object() {"Number", "Scientific"})
        Me.cb_xaxis_style.Location = New System.Drawing.Point(17, 33)
        Me.cb_xaxis_style.Name = "cb_xaxis_style"
        Me.cb_xaxis_style.Size = New System.Drawing.Size(121, 21)
        Me.cb_xaxis_style.TabIndex = 4
        '
        'cb_xaxis_no_format
        '
        Me.cb_xaxis_no_format.AutoSize = True
        Me.cb_xaxis_no_format.Location = New System.Drawing.Point(17, 68)
        Me.cb_xaxis_no_format.Name = "cb_xaxis_no_format"
        Me.cb_xaxis_no_format.Size = New System.Drawing.Size(48, 17)
        Me.cb_xaxis_no_format.TabIndex = 3
        Me.cb_xaxis_no_format.Text = "Auto"
        Me.cb_xaxis_no_format.UseVisualStyleBackColor = True
        '
        'gb_xaxis_title
        '
        Me.gb_xaxis_title.Controls.Add(Me.cb_xaxis_title)
        Me.gb_xaxis_title.Controls.Add(Me.tb_xaxis_title)
        Me.gb_xaxis_title.Location = New System.Drawing.Point(349, 19)
        Me.gb_xaxis_title.Name = "gb_xaxis_title"
        Me.gb_xaxis_title.Size = New System.Drawing.Size(176, 91)
        Me.gb_xaxis_title.TabIndex = 4
        Me.gb_xaxis_title.TabStop = False
        Me.gb_xaxis_title.Text = "Title"
        '
        'cb_xaxis_title
        '
        Me.cb_xaxis_title.AutoSize = True
        Me.cb_xaxis_title.Location = New System.Drawing.Point(17, 68)
        Me.cb_xaxis_title.Name = "cb_xaxis_title"
        Me.cb_xaxis_title.Size = New System.Drawing.Size(48, 17)
        Me.cb_xaxis_title.TabIndex = 3
        Me.cb_xaxis_title.Text = "Auto"
        Me.cb_xaxis_title.UseVisualStyleBackColor = True
        '
        'tb_xaxis_title
        '
        Me.tb_xaxis_title.AcceptsReturn = True
        Me.tb_xaxis_title.Location = New System.Drawing.Point(13, 34)
        Me.tb_xaxis_title.Name = "tb_xaxis_title"
        Me.tb_xaxis_title.Size = New System.Drawing.Size(153, 20)
        Me.tb_xaxis_title.TabIndex = 2
        Me.tb_xaxis_title.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(168, 17)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(573, 17)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 347)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(809, 57)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'gb_autocolor_mode
        '
        Me.gb_autocolor_mode.Controls.Add(Me.chb_auto_color_on)
        Me.gb_autocolor_mode.Location = New System.Drawing.Point(12, 266)
        Me.gb_autocolor_mode.Name = "gb_autocolor_mode"
        Me.gb_autocolor_mode.Size = New System.Drawing.Size(343, 75)
        Me.gb_autocolor_mode.TabIndex = 9
        Me.gb_autocolor_mode.TabStop = False
        Me.gb_autocolor_mode.Text = "Auto-color mode"
        '
        'gb_font
        '
        Me.gb_font.Controls.Add(Me.Label9)
        Me.gb_font.Controls.Add(Me.Label10)
        Me.gb_font.Controls.Add(Me.bt_font)
        Me.gb_font.Controls.Add(Me.tb_font_size)
        Me.gb_font.Controls.Add(Me.tb_font_type)
        Me.gb_font.Location = New System.Drawing.Point(361, 266)
        Me.gb_font.Name = "gb_font"
        Me.gb_font.Size = New System.Drawing.Size(460, 75)
        Me.gb_font.TabIndex = 10
        Me.gb_font.TabStop = False
        Me.gb_font.Text = "Font"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(225, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Size"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(74, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Font type"
        '
        'bt_font
        '
        Me.bt_font.Location = New System.Drawing.Point(283, 40)
        Me.bt_font.Name = "bt_font"
        Me.bt_font.Size = New System.Drawing.Size(61, 23)
        Me.bt_font.TabIndex = 2
        Me.bt_font.Text = "Change"
        Me.bt_font.UseVisualStyleBackColor = True
        '
        'tb_font_size
        '
        Me.tb_font_size.Location = New System.Drawing.Point(216, 43)
        Me.tb_font_size.Name = "tb_font_size"
        Me.tb_font_size.ReadOnly = True
        Me.tb_font_size.Size = New System.Drawing.Size(44, 20)
        Me.tb_font_size.TabIndex = 1
        '
        'tb_font_type
        '
        Me.tb_font_type.Location = New System.Drawing.Point(6, 43)
        Me.tb_font_type.Name = "tb_font_type"
        Me.tb_font_type.ReadOnly = True
        Me.tb_font_type.Size = New System.Drawing.Size(187, 20)
        Me.tb_font_type.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(44, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Min"
        '
        'graph_formatting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 416)
        Me.Controls.Add(Me.gb_font)
        Me.Controls.Add(Me.gb_yaxis)
        Me.Controls.Add(Me.gb_x_axis)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.gb_autocolor_mode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "graph_formatting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Axes properties"
        Me.gb_yaxis_range.ResumeLayout(False)
        Me.gb_yaxis_range.PerformLayout()
        Me.gb_yaxis_step.ResumeLayout(False)
        Me.gb_yaxis_step.PerformLayout()
        Me.gb_yaxis.ResumeLayout(False)
        Me.gb_yaxis_no_format.ResumeLayout(False)
        Me.gb_yaxis_no_format.PerformLayout()
        Me.gb_yaxis_title.ResumeLayout(False)
        Me.gb_yaxis_title.PerformLayout()
        Me.gb_y_axis_range.ResumeLayout(False)
        Me.gb_y_axis_range.PerformLayout()
        Me.gb_x_axis_range.ResumeLayout(False)
        Me.gb_x_axis_range.PerformLayout()
        Me.gb_xaxis_step.ResumeLayout(False)
        Me.gb_xaxis_step.PerformLayout()
        Me.gb_x_axis.ResumeLayout(False)
        Me.gb_xaxis_no_format.ResumeLayout(False)
        Me.gb_xaxis_no_format.PerformLayout()
        Me.gb_xaxis_title.ResumeLayout(False)
        Me.gb_xaxis_title.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gb_autocolor_mode.ResumeLayout(False)
        Me.gb_autocolor_mode.PerformLayout()
        Me.gb_font.ResumeLayout(False)
        Me.gb_font.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chb_auto_color_on As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gb_yaxis_range As System.Windows.Forms.GroupBox
    Friend WithEvents chb_yaxis_step As System.Windows.Forms.CheckBox
    Friend WithEvents tb_yaxis_step As System.Windows.Forms.TextBox
    Friend WithEvents gb_yaxis_step As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chb_xaxis_range As System.Windows.Forms.CheckBox
    Friend WithEvents gb_yaxis As System.Windows.Forms.GroupBox
    Friend WithEvents tb_xaxis_max As System.Windows.Forms.TextBox
    Friend WithEvents gb_x_axis_range As System.Windows.Forms.GroupBox
    Friend WithEvents tb_xaxis_min As System.Windows.Forms.TextBox
    Friend WithEvents chb_xaxis_step As System.Windows.Forms.CheckBox
    Friend WithEvents tb_xaxis_step As System.Windows.Forms.TextBox
    Friend WithEvents gb_xaxis_step As System.Windows.Forms.GroupBox
    Friend WithEvents gb_x_axis As System.Windows.Forms.GroupBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gb_autocolor_mode As System.Windows.Forms.GroupBox
    Friend WithEvents gb_xaxis_title As System.Windows.Forms.GroupBox
    Friend WithEvents cb_xaxis_title As System.Windows.Forms.CheckBox
    Friend WithEvents tb_xaxis_title As System.Windows.Forms.TextBox
    Friend WithEvents gb_yaxis_title As System.Windows.Forms.GroupBox
    Friend WithEvents cb_yaxis_title As System.Windows.Forms.CheckBox
    Friend WithEvents tb_yaxis_title As System.Windows.Forms.TextBox
    Friend WithEvents gb_y_axis_range As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_yaxis_max As System.Windows.Forms.TextBox
    Friend WithEvents tb_yaxis_min As System.Windows.Forms.TextBox
    Friend WithEvents chb_yaxis_range As System.Windows.Forms.CheckBox
    Friend WithEvents gb_yaxis_no_format As System.Windows.Forms.GroupBox
    Friend WithEvents cb_yaxis_no_format As System.Windows.Forms.CheckBox
    Friend WithEvents cb_yaxis_decimal_places As System.Windows.Forms.ComboBox
    Friend WithEvents cb_yaxis_style As System.Windows.Forms.ComboBox
    Friend WithEvents lb_Style As System.Windows.Forms.Label
    Friend WithEvents lb_decimal_pt As System.Windows.Forms.Label
    Friend WithEvents gb_xaxis_no_format As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cb_xaxis_decimal_places As System.Windows.Forms.ComboBox
    Friend WithEvents cb_xaxis_style As System.Windows.Forms.ComboBox
    Friend WithEvents cb_xaxis_no_format As System.Windows.Forms.CheckBox
    Friend WithEvents gb_font As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents bt_font As System.Windows.Forms.Button
    Friend WithEvents tb_font_size As System.Windows.Forms.TextBox
    Friend WithEvents tb_font_type As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
