<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Console_SPECview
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Console_SPECview))
        Me.Port = New System.IO.Ports.SerialPort(Me.components)
        Me.cmb_ports = New System.Windows.Forms.ComboBox()
        Me.bt_Scan = New System.Windows.Forms.Button()
        Me.bt_connect = New System.Windows.Forms.Button()
        Me.gb_settings = New System.Windows.Forms.GroupBox()
        Me.cmb_baud = New System.Windows.Forms.ComboBox()
        Me.cmb_block_delay = New System.Windows.Forms.ComboBox()
        Me.cmb_write_buffer = New System.Windows.Forms.ComboBox()
        Me.cmb_read_buffer = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tb_write_timeout = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tb_read_timeout = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lb_write_buffer = New System.Windows.Forms.Label()
        Me.lb_read_buffer = New System.Windows.Forms.Label()
        Me.cmb_stop_bits = New System.Windows.Forms.ComboBox()
        Me.lb_handshake = New System.Windows.Forms.Label()
        Me.lb_stop_bits = New System.Windows.Forms.Label()
        Me.lb_parity = New System.Windows.Forms.Label()
        Me.lb_data_bits = New System.Windows.Forms.Label()
        Me.lb_baud = New System.Windows.Forms.Label()
        Me.cmb_handshake = New System.Windows.Forms.ComboBox()
        Me.cmb_parity = New System.Windows.Forms.ComboBox()
        Me.tb_data_bits = New System.Windows.Forms.TextBox()
        Me.tb_receive_ascii = New System.Windows.Forms.RichTextBox()
        Me.lb_send = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tb_receive_hex = New System.Windows.Forms.RichTextBox()
        Me.gb_send = New System.Windows.Forms.GroupBox()
        Me.gb_line_feed = New System.Windows.Forms.GroupBox()
        Me.rb_none = New System.Windows.Forms.RadioButton()
        Me.rb_cr_lf = New System.Windows.Forms.RadioButton()
        Me.rb_cr = New System.Windows.Forms.RadioButton()
        Me.bt_send_file = New System.Windows.Forms.Button()
        Me.bt_send_clear = New System.Windows.Forms.Button()
        Me.gb_receive = New System.Windows.Forms.GroupBox()
        Me.chb_dec = New System.Windows.Forms.CheckBox()
        Me.chb_hex = New System.Windows.Forms.CheckBox()
        Me.chb_ascii = New System.Windows.Forms.CheckBox()
        Me.bt_receive_clear = New System.Windows.Forms.Button()
        Me.bt_disconnect = New System.Windows.Forms.Button()
        Me.tb_send = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tb_sent_history = New System.Windows.Forms.RichTextBox()
        Me.tb_receive_buffer_bytes = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tb_received_bytes = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tb_sent_bytes = New System.Windows.Forms.TextBox()
        Me.tb_receive_dec = New System.Windows.Forms.RichTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.bt_send = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_configuration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_load_config = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_save_config = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_options = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_font = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceiveASCIIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_macro = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbar_ascii_table = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gb_settings.SuspendLayout()
        Me.gb_send.SuspendLayout()
        Me.gb_line_feed.SuspendLayout()
        Me.gb_receive.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Port
        '
        Me.Port.BaudRate = 115200
        Me.Port.ReadTimeout = 5000
        Me.Port.WriteTimeout = 5000
        '
        'cmb_ports
        '
        Me.cmb_ports.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ports.FormattingEnabled = True
        Me.cmb_ports.Location = New System.Drawing.Point(12, 66)
        Me.cmb_ports.Name = "cmb_ports"
        Me.cmb_ports.Size = New System.Drawing.Size(77, 21)
        Me.cmb_ports.TabIndex = 0
        '
        'bt_Scan
        '
        Me.bt_Scan.Location = New System.Drawing.Point(12, 29)
        Me.bt_Scan.Name = "bt_Scan"
        Me.bt_Scan.Size = New System.Drawing.Size(77, 21)
        Me.bt_Scan.TabIndex = 1
        Me.bt_Scan.Text = "Scan"
        Me.bt_Scan.UseVisualStyleBackColor = True
        '
        'bt_connect
        '
        Me.bt_connect.Location = New System.Drawing.Point(115, 29)
        Me.bt_connect.Name = "bt_connect"
        Me.bt_connect.Size = New System.Drawing.Size(77, 21)
        Me.bt_connect.TabIndex = 2
        Me.bt_connect.Text = "Connect"
        Me.bt_connect.UseVisualStyleBackColor = True
        '
        'gb_settings
        '
        Me.gb_settings.Controls.Add(Me.cmb_baud)
        Me.gb_settings.Controls.Add(Me.cmb_block_delay)
        Me.gb_settings.Controls.Add(Me.cmb_write_buffer)
        Me.gb_settings.Controls.Add(Me.cmb_read_buffer)
        Me.gb_settings.Controls.Add(Me.Label13)
        Me.gb_settings.Controls.Add(Me.Label12)
        Me.gb_settings.Controls.Add(Me.Label3)
        Me.gb_settings.Controls.Add(Me.Label4)
        Me.gb_settings.Controls.Add(Me.Label5)
        Me.gb_settings.Controls.Add(Me.tb_write_timeout)
        Me.gb_settings.Controls.Add(Me.Label6)
        Me.gb_settings.Controls.Add(Me.tb_read_timeout)
        Me.gb_settings.Controls.Add(Me.Label2)
        Me.gb_settings.Controls.Add(Me.Label1)
        Me.gb_settings.Controls.Add(Me.lb_write_buffer)
        Me.gb_settings.Controls.Add(Me.lb_read_buffer)
        Me.gb_settings.Controls.Add(Me.cmb_stop_bits)
        Me.gb_settings.Controls.Add(Me.lb_handshake)
        Me.gb_settings.Controls.Add(Me.lb_stop_bits)
        Me.gb_settings.Controls.Add(Me.lb_parity)
        Me.gb_settings.Controls.Add(Me.lb_data_bits)
        Me.gb_settings.Controls.Add(Me.lb_baud)
        Me.gb_settings.Controls.Add(Me.cmb_handshake)
        Me.gb_settings.Controls.Add(Me.cmb_parity)
        Me.gb_settings.Controls.Add(Me.tb_data_bits)
        Me.gb_settings.Location = New System.Drawing.Point(224, 24)
        Me.gb_settings.Name = "gb_settings"
        Me.gb_settings.Size = New System.Drawing.Size(1035, 147)
        Me.gb_settings.TabIndex = 9
        Me.gb_settings.TabStop = False
        Me.gb_settings.Text = "Settings"
        '
        'cmb_baud
        '
        Me.cmb_baud.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_baud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_baud.FormattingEnabled = True
        Me.cmb_baud.Items.AddRange(New Object() {"38400", "115200", "230400", "921600", "3000000", "Add"})
        Me.cmb_baud.Location = New System.Drawing.Point(23, 48)
        Me.cmb_baud.Name = "cmb_baud"
        Me.cmb_baud.Size = New System.Drawing.Size(77, 21)
        Me.cmb_baud.TabIndex = 42
        '
        'cmb_block_delay
        '
        Me.cmb_block_delay.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_block_delay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_block_delay.FormattingEnabled = True
        Me.cmb_block_delay.Items.AddRange(New Object() {"10", "50", "100", "500", "1000", "5000", "Add"})
        Me.cmb_block_delay.Location = New System.Drawing.Point(23, 102)
        Me.cmb_block_delay.Name = "cmb_block_delay"
        Me.cmb_block_delay.Size = New System.Drawing.Size(77, 21)
        Me.cmb_block_delay.TabIndex = 41
        '
        'cmb_write_buffer
        '
        Me.cmb_write_buffer.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_write_buffer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_write_buffer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_write_buffer.FormattingEnabled = True
        Me.cmb_write_buffer.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmb_write_buffer.Location = New System.Drawing.Point(705, 48)
        Me.cmb_write_buffer.Name = "cmb_write_buffer"
        Me.cmb_write_buffer.Size = New System.Drawing.Size(77, 21)
        Me.cmb_write_buffer.TabIndex = 40
        '
        'cmb_read_buffer
        '
        Me.cmb_read_buffer.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_read_buffer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_read_buffer.FormattingEnabled = True
        Me.cmb_read_buffer.Items.AddRange(New Object() {"4", "5", "6", "7", "8"})
        Me.cmb_read_buffer.Location = New System.Drawing.Point(601, 48)
        Me.cmb_read_buffer.Name = "cmb_read_buffer"
        Me.cmb_read_buffer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_read_buffer.Size = New System.Drawing.Size(77, 21)
        Me.cmb_read_buffer.TabIndex = 39
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(101, 105)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 13)
        Me.Label13.TabIndex = 38
        Me.Label13.Text = "ms"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Pooling delay"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(989, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "ms"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(886, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "ms"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(915, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Write timeout"
        '
        'tb_write_timeout
        '
        Me.tb_write_timeout.BackColor = System.Drawing.SystemColors.Control
        Me.tb_write_timeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_write_timeout.Location = New System.Drawing.Point(911, 48)
        Me.tb_write_timeout.Name = "tb_write_timeout"
        Me.tb_write_timeout.Size = New System.Drawing.Size(77, 20)
        Me.tb_write_timeout.TabIndex = 32
        Me.tb_write_timeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(811, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Read timeout"
        '
        'tb_read_timeout
        '
        Me.tb_read_timeout.BackColor = System.Drawing.SystemColors.Control
        Me.tb_read_timeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_read_timeout.Location = New System.Drawing.Point(808, 48)
        Me.tb_read_timeout.Name = "tb_read_timeout"
        Me.tb_read_timeout.Size = New System.Drawing.Size(77, 20)
        Me.tb_read_timeout.TabIndex = 30
        Me.tb_read_timeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(783, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "KB"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(680, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "KB"
        '
        'lb_write_buffer
        '
        Me.lb_write_buffer.AutoSize = True
        Me.lb_write_buffer.Location = New System.Drawing.Point(702, 29)
        Me.lb_write_buffer.Name = "lb_write_buffer"
        Me.lb_write_buffer.Size = New System.Drawing.Size(83, 13)
        Me.lb_write_buffer.TabIndex = 27
        Me.lb_write_buffer.Text = "Write buffer size"
        '
        'lb_read_buffer
        '
        Me.lb_read_buffer.AutoSize = True
        Me.lb_read_buffer.Location = New System.Drawing.Point(598, 29)
        Me.lb_read_buffer.Name = "lb_read_buffer"
        Me.lb_read_buffer.Size = New System.Drawing.Size(84, 13)
        Me.lb_read_buffer.TabIndex = 25
        Me.lb_read_buffer.Text = "Read buffer size"
        '
        'cmb_stop_bits
        '
        Me.cmb_stop_bits.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_stop_bits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_stop_bits.FormattingEnabled = True
        Me.cmb_stop_bits.Items.AddRange(New Object() {"None", "1", "1.5", "2"})
        Me.cmb_stop_bits.Location = New System.Drawing.Point(332, 47)
        Me.cmb_stop_bits.Name = "cmb_stop_bits"
        Me.cmb_stop_bits.Size = New System.Drawing.Size(77, 21)
        Me.cmb_stop_bits.TabIndex = 23
        '
        'lb_handshake
        '
        Me.lb_handshake.AutoSize = True
        Me.lb_handshake.Location = New System.Drawing.Point(474, 30)
        Me.lb_handshake.Name = "lb_handshake"
        Me.lb_handshake.Size = New System.Drawing.Size(62, 13)
        Me.lb_handshake.TabIndex = 22
        Me.lb_handshake.Text = "Handshake"
        '
        'lb_stop_bits
        '
        Me.lb_stop_bits.AutoSize = True
        Me.lb_stop_bits.Location = New System.Drawing.Point(346, 30)
        Me.lb_stop_bits.Name = "lb_stop_bits"
        Me.lb_stop_bits.Size = New System.Drawing.Size(48, 13)
        Me.lb_stop_bits.TabIndex = 21
        Me.lb_stop_bits.Text = "Stop bits"
        '
        'lb_parity
        '
        Me.lb_parity.AutoSize = True
        Me.lb_parity.Location = New System.Drawing.Point(251, 30)
        Me.lb_parity.Name = "lb_parity"
        Me.lb_parity.Size = New System.Drawing.Size(33, 13)
        Me.lb_parity.TabIndex = 20
        Me.lb_parity.Text = "Parity"
        '
        'lb_data_bits
        '
        Me.lb_data_bits.AutoSize = True
        Me.lb_data_bits.Location = New System.Drawing.Point(140, 30)
        Me.lb_data_bits.Name = "lb_data_bits"
        Me.lb_data_bits.Size = New System.Drawing.Size(49, 13)
        Me.lb_data_bits.TabIndex = 19
        Me.lb_data_bits.Text = "Data bits"
        '
        'lb_baud
        '
        Me.lb_baud.AutoSize = True
        Me.lb_baud.Location = New System.Drawing.Point(36, 30)
        Me.lb_baud.Name = "lb_baud"
        Me.lb_baud.Size = New System.Drawing.Size(50, 13)
        Me.lb_baud.TabIndex = 18
        Me.lb_baud.Text = "Baudrate"
        '
        'cmb_handshake
        '
        Me.cmb_handshake.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_handshake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_handshake.FormattingEnabled = True
        Me.cmb_handshake.Items.AddRange(New Object() {"None", "RTS/CTS", "RTS/CTS + Xon/Xoff", "Xon/Xoff"})
        Me.cmb_handshake.Location = New System.Drawing.Point(435, 47)
        Me.cmb_handshake.Name = "cmb_handshake"
        Me.cmb_handshake.Size = New System.Drawing.Size(141, 21)
        Me.cmb_handshake.TabIndex = 17
        '
        'cmb_parity
        '
        Me.cmb_parity.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmb_parity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_parity.FormattingEnabled = True
        Me.cmb_parity.Items.AddRange(New Object() {"Even", "Mark", "None", "Odd", "Space"})
        Me.cmb_parity.Location = New System.Drawing.Point(229, 47)
        Me.cmb_parity.Name = "cmb_parity"
        Me.cmb_parity.Size = New System.Drawing.Size(77, 21)
        Me.cmb_parity.TabIndex = 15
        '
        'tb_data_bits
        '
        Me.tb_data_bits.BackColor = System.Drawing.SystemColors.Control
        Me.tb_data_bits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_data_bits.Location = New System.Drawing.Point(126, 48)
        Me.tb_data_bits.Name = "tb_data_bits"
        Me.tb_data_bits.Size = New System.Drawing.Size(77, 20)
        Me.tb_data_bits.TabIndex = 14
        Me.tb_data_bits.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_receive_ascii
        '
        Me.tb_receive_ascii.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tb_receive_ascii.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_receive_ascii.Location = New System.Drawing.Point(450, 208)
        Me.tb_receive_ascii.Name = "tb_receive_ascii"
        Me.tb_receive_ascii.ReadOnly = True
        Me.tb_receive_ascii.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.tb_receive_ascii.ShowSelectionMargin = True
        Me.tb_receive_ascii.Size = New System.Drawing.Size(707, 338)
        Me.tb_receive_ascii.TabIndex = 11
        Me.tb_receive_ascii.Text = ""
        '
        'lb_send
        '
        Me.lb_send.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lb_send.AutoSize = True
        Me.lb_send.Location = New System.Drawing.Point(15, 375)
        Me.lb_send.Name = "lb_send"
        Me.lb_send.Size = New System.Drawing.Size(37, 13)
        Me.lb_send.TabIndex = 12
        Me.lb_send.Text = "SEND"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(450, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "RECEIVE (ASCII)"
        '
        'tb_receive_hex
        '
        Me.tb_receive_hex.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_receive_hex.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_receive_hex.Location = New System.Drawing.Point(1163, 208)
        Me.tb_receive_hex.Name = "tb_receive_hex"
        Me.tb_receive_hex.ReadOnly = True
        Me.tb_receive_hex.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.tb_receive_hex.Size = New System.Drawing.Size(45, 338)
        Me.tb_receive_hex.TabIndex = 14
        Me.tb_receive_hex.Text = ""
        '
        'gb_send
        '
        Me.gb_send.Controls.Add(Me.gb_line_feed)
        Me.gb_send.Controls.Add(Me.bt_send_file)
        Me.gb_send.Controls.Add(Me.bt_send_clear)
        Me.gb_send.Location = New System.Drawing.Point(13, 202)
        Me.gb_send.Name = "gb_send"
        Me.gb_send.Size = New System.Drawing.Size(431, 78)
        Me.gb_send.TabIndex = 16
        Me.gb_send.TabStop = False
        Me.gb_send.Text = "SEND"
        '
        'gb_line_feed
        '
        Me.gb_line_feed.Controls.Add(Me.rb_none)
        Me.gb_line_feed.Controls.Add(Me.rb_cr_lf)
        Me.gb_line_feed.Controls.Add(Me.rb_cr)
        Me.gb_line_feed.Location = New System.Drawing.Point(201, 13)
        Me.gb_line_feed.Name = "gb_line_feed"
        Me.gb_line_feed.Size = New System.Drawing.Size(224, 58)
        Me.gb_line_feed.TabIndex = 2
        Me.gb_line_feed.TabStop = False
        Me.gb_line_feed.Text = "Line feed"
        '
        'rb_none
        '
        Me.rb_none.AutoSize = True
        Me.rb_none.Location = New System.Drawing.Point(139, 26)
        Me.rb_none.Name = "rb_none"
        Me.rb_none.Size = New System.Drawing.Size(56, 17)
        Me.rb_none.TabIndex = 2
        Me.rb_none.Text = "NONE"
        Me.rb_none.UseVisualStyleBackColor = True
        '
        'rb_cr_lf
        '
        Me.rb_cr_lf.AutoSize = True
        Me.rb_cr_lf.Location = New System.Drawing.Point(75, 26)
        Me.rb_cr_lf.Name = "rb_cr_lf"
        Me.rb_cr_lf.Size = New System.Drawing.Size(58, 17)
        Me.rb_cr_lf.TabIndex = 1
        Me.rb_cr_lf.Text = "CR+LF"
        Me.rb_cr_lf.UseVisualStyleBackColor = True
        '
        'rb_cr
        '
        Me.rb_cr.AutoSize = True
        Me.rb_cr.Checked = True
        Me.rb_cr.Location = New System.Drawing.Point(29, 26)
        Me.rb_cr.Name = "rb_cr"
        Me.rb_cr.Size = New System.Drawing.Size(40, 17)
        Me.rb_cr.TabIndex = 0
        Me.rb_cr.TabStop = True
        Me.rb_cr.Text = "CR"
        Me.rb_cr.UseVisualStyleBackColor = True
        '
        'bt_send_file
        '
        Me.bt_send_file.Location = New System.Drawing.Point(110, 33)
        Me.bt_send_file.Name = "bt_send_file"
        Me.bt_send_file.Size = New System.Drawing.Size(75, 23)
        Me.bt_send_file.TabIndex = 1
        Me.bt_send_file.Text = "Send file"
        Me.bt_send_file.UseVisualStyleBackColor = True
        '
        'bt_send_clear
        '
        Me.bt_send_clear.Location = New System.Drawing.Point(16, 33)
        Me.bt_send_clear.Name = "bt_send_clear"
        Me.bt_send_clear.Size = New System.Drawing.Size(75, 23)
        Me.bt_send_clear.TabIndex = 0
        Me.bt_send_clear.Text = "Clear"
        Me.bt_send_clear.UseVisualStyleBackColor = True
        '
        'gb_receive
        '
        Me.gb_receive.Controls.Add(Me.chb_dec)
        Me.gb_receive.Controls.Add(Me.chb_hex)
        Me.gb_receive.Controls.Add(Me.chb_ascii)
        Me.gb_receive.Controls.Add(Me.bt_receive_clear)
        Me.gb_receive.Location = New System.Drawing.Point(13, 286)
        Me.gb_receive.Name = "gb_receive"
        Me.gb_receive.Size = New System.Drawing.Size(431, 78)
        Me.gb_receive.TabIndex = 17
        Me.gb_receive.TabStop = False
        Me.gb_receive.Text = "RECEIVE"
        '
        'chb_dec
        '
        Me.chb_dec.AutoSize = True
        Me.chb_dec.Location = New System.Drawing.Point(263, 37)
        Me.chb_dec.Name = "chb_dec"
        Me.chb_dec.Size = New System.Drawing.Size(48, 17)
        Me.chb_dec.TabIndex = 4
        Me.chb_dec.Text = "DEC"
        Me.chb_dec.UseVisualStyleBackColor = True
        '
        'chb_hex
        '
        Me.chb_hex.AutoSize = True
        Me.chb_hex.Location = New System.Drawing.Point(201, 37)
        Me.chb_hex.Name = "chb_hex"
        Me.chb_hex.Size = New System.Drawing.Size(48, 17)
        Me.chb_hex.TabIndex = 3
        Me.chb_hex.Text = "HEX"
        Me.chb_hex.UseVisualStyleBackColor = True
        '
        'chb_ascii
        '
        Me.chb_ascii.AutoSize = True
        Me.chb_ascii.Checked = True
        Me.chb_ascii.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_ascii.Location = New System.Drawing.Point(126, 37)
        Me.chb_ascii.Name = "chb_ascii"
        Me.chb_ascii.Size = New System.Drawing.Size(53, 17)
        Me.chb_ascii.TabIndex = 2
        Me.chb_ascii.Text = "ASCII"
        Me.chb_ascii.UseVisualStyleBackColor = True
        '
        'bt_receive_clear
        '
        Me.bt_receive_clear.Location = New System.Drawing.Point(16, 31)
        Me.bt_receive_clear.Name = "bt_receive_clear"
        Me.bt_receive_clear.Size = New System.Drawing.Size(75, 23)
        Me.bt_receive_clear.TabIndex = 1
        Me.bt_receive_clear.Text = "Clear"
        Me.bt_receive_clear.UseVisualStyleBackColor = True
        '
        'bt_disconnect
        '
        Me.bt_disconnect.Location = New System.Drawing.Point(115, 66)
        Me.bt_disconnect.Name = "bt_disconnect"
        Me.bt_disconnect.Size = New System.Drawing.Size(77, 21)
        Me.bt_disconnect.TabIndex = 18
        Me.bt_disconnect.Text = "Disconnect"
        Me.bt_disconnect.UseVisualStyleBackColor = True
        '
        'tb_send
        '
        Me.tb_send.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tb_send.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_send.Location = New System.Drawing.Point(15, 391)
        Me.tb_send.Name = "tb_send"
        Me.tb_send.Size = New System.Drawing.Size(363, 24)
        Me.tb_send.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 425)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "SENT (History)"
        '
        'tb_sent_history
        '
        Me.tb_sent_history.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tb_sent_history.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_sent_history.Location = New System.Drawing.Point(15, 441)
        Me.tb_sent_history.Name = "tb_sent_history"
        Me.tb_sent_history.ReadOnly = True
        Me.tb_sent_history.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.tb_sent_history.Size = New System.Drawing.Size(429, 105)
        Me.tb_sent_history.TabIndex = 21
        Me.tb_sent_history.Text = ""
        '
        'tb_receive_buffer_bytes
        '
        Me.tb_receive_buffer_bytes.Location = New System.Drawing.Point(17, 24)
        Me.tb_receive_buffer_bytes.Name = "tb_receive_buffer_bytes"
        Me.tb_receive_buffer_bytes.ReadOnly = True
        Me.tb_receive_buffer_bytes.Size = New System.Drawing.Size(100, 20)
        Me.tb_receive_buffer_bytes.TabIndex = 27
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.tb_receive_buffer_bytes)
        Me.GroupBox1.Location = New System.Drawing.Point(589, 558)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(133, 50)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bytes in receive buffer"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.tb_received_bytes)
        Me.GroupBox2.Location = New System.Drawing.Point(450, 558)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(133, 50)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Received (Bytes)"
        '
        'tb_received_bytes
        '
        Me.tb_received_bytes.Location = New System.Drawing.Point(17, 24)
        Me.tb_received_bytes.Name = "tb_received_bytes"
        Me.tb_received_bytes.ReadOnly = True
        Me.tb_received_bytes.Size = New System.Drawing.Size(100, 20)
        Me.tb_received_bytes.TabIndex = 27
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.tb_sent_bytes)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 558)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(133, 50)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sent (Bytes)"
        '
        'tb_sent_bytes
        '
        Me.tb_sent_bytes.Location = New System.Drawing.Point(17, 24)
        Me.tb_sent_bytes.Name = "tb_sent_bytes"
        Me.tb_sent_bytes.ReadOnly = True
        Me.tb_sent_bytes.Size = New System.Drawing.Size(100, 20)
        Me.tb_sent_bytes.TabIndex = 27
        '
        'tb_receive_dec
        '
        Me.tb_receive_dec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_receive_dec.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_receive_dec.Location = New System.Drawing.Point(1214, 208)
        Me.tb_receive_dec.Name = "tb_receive_dec"
        Me.tb_receive_dec.ReadOnly = True
        Me.tb_receive_dec.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.tb_receive_dec.Size = New System.Drawing.Size(45, 338)
        Me.tb_receive_dec.TabIndex = 31
        Me.tb_receive_dec.Text = ""
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1184, 174)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "RECEIVE"
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(1171, 192)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "HEX"
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1222, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "DEC"
        '
        'bt_send
        '
        Me.bt_send.Enabled = False
        Me.bt_send.Location = New System.Drawing.Point(384, 393)
        Me.bt_send.Name = "bt_send"
        Me.bt_send.Size = New System.Drawing.Size(60, 23)
        Me.bt_send.TabIndex = 35
        Me.bt_send.Text = "Send"
        Me.bt_send.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1275, 24)
        Me.MenuStrip1.TabIndex = 36
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_configuration, Me.mbar_options, Me.mbar_macro})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'mbar_configuration
        '
        Me.mbar_configuration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_load_config, Me.mbar_save_config})
        Me.mbar_configuration.Name = "mbar_configuration"
        Me.mbar_configuration.Size = New System.Drawing.Size(148, 22)
        Me.mbar_configuration.Text = "Configuration"
        '
        'mbar_load_config
        '
        Me.mbar_load_config.Name = "mbar_load_config"
        Me.mbar_load_config.Size = New System.Drawing.Size(100, 22)
        Me.mbar_load_config.Text = "Load"
        '
        'mbar_save_config
        '
        Me.mbar_save_config.Name = "mbar_save_config"
        Me.mbar_save_config.Size = New System.Drawing.Size(100, 22)
        Me.mbar_save_config.Text = "Save"
        '
        'mbar_options
        '
        Me.mbar_options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_font})
        Me.mbar_options.Name = "mbar_options"
        Me.mbar_options.Size = New System.Drawing.Size(148, 22)
        Me.mbar_options.Text = "&Options"
        '
        'mbar_font
        '
        Me.mbar_font.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendToolStripMenuItem, Me.ReceiveASCIIToolStripMenuItem})
        Me.mbar_font.Name = "mbar_font"
        Me.mbar_font.Size = New System.Drawing.Size(98, 22)
        Me.mbar_font.Text = "Font"
        '
        'SendToolStripMenuItem
        '
        Me.SendToolStripMenuItem.Name = "SendToolStripMenuItem"
        Me.SendToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.SendToolStripMenuItem.Text = "Send"
        '
        'ReceiveASCIIToolStripMenuItem
        '
        Me.ReceiveASCIIToolStripMenuItem.Name = "ReceiveASCIIToolStripMenuItem"
        Me.ReceiveASCIIToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ReceiveASCIIToolStripMenuItem.Text = "Receive (ASCII)"
        '
        'mbar_macro
        '
        Me.mbar_macro.Enabled = False
        Me.mbar_macro.Name = "mbar_macro"
        Me.mbar_macro.Size = New System.Drawing.Size(148, 22)
        Me.mbar_macro.Text = "Macro"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbar_ascii_table, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'mbar_ascii_table
        '
        Me.mbar_ascii_table.Name = "mbar_ascii_table"
        Me.mbar_ascii_table.Size = New System.Drawing.Size(131, 22)
        Me.mbar_ascii_table.Text = "ASCII table"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(128, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'Console_SPECview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(1275, 620)
        Me.Controls.Add(Me.bt_send)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tb_receive_dec)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.tb_sent_history)
        Me.Controls.Add(Me.tb_send)
        Me.Controls.Add(Me.bt_disconnect)
        Me.Controls.Add(Me.gb_receive)
        Me.Controls.Add(Me.gb_send)
        Me.Controls.Add(Me.tb_receive_hex)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lb_send)
        Me.Controls.Add(Me.tb_receive_ascii)
        Me.Controls.Add(Me.gb_settings)
        Me.Controls.Add(Me.bt_connect)
        Me.Controls.Add(Me.bt_Scan)
        Me.Controls.Add(Me.cmb_ports)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Console_SPECview"
        Me.Text = "Console"
        Me.gb_settings.ResumeLayout(False)
        Me.gb_settings.PerformLayout()
        Me.gb_send.ResumeLayout(False)
        Me.gb_line_feed.ResumeLayout(False)
        Me.gb_line_feed.PerformLayout()
        Me.gb_receive.ResumeLayout(False)
        Me.gb_receive.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Port As System.IO.Ports.SerialPort
    Friend WithEvents cmb_ports As System.Windows.Forms.ComboBox
    Friend WithEvents bt_Scan As System.Windows.Forms.Button
    Friend WithEvents bt_connect As System.Windows.Forms.Button
    Friend WithEvents gb_settings As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_handshake As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_parity As System.Windows.Forms.ComboBox
    Friend WithEvents tb_data_bits As System.Windows.Forms.TextBox
    Friend WithEvents lb_handshake As System.Windows.Forms.Label
    Friend WithEvents lb_stop_bits As System.Windows.Forms.Label
    Friend WithEvents lb_parity As System.Windows.Forms.Label
    Friend WithEvents lb_data_bits As System.Windows.Forms.Label
    Friend WithEvents lb_baud As System.Windows.Forms.Label
    Friend WithEvents cmb_stop_bits As System.Windows.Forms.ComboBox
    Friend WithEvents lb_write_buffer As System.Windows.Forms.Label
    Friend WithEvents lb_read_buffer As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_write_timeout As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tb_read_timeout As System.Windows.Forms.TextBox
    Friend WithEvents tb_receive_ascii As System.Windows.Forms.RichTextBox
    Friend WithEvents lb_send As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tb_receive_hex As System.Windows.Forms.RichTextBox
    Friend WithEvents gb_send As System.Windows.Forms.GroupBox
    Friend WithEvents gb_receive As System.Windows.Forms.GroupBox
    Friend WithEvents bt_send_clear As System.Windows.Forms.Button
    Friend WithEvents bt_receive_clear As System.Windows.Forms.Button
    Friend WithEvents bt_send_file As System.Windows.Forms.Button
    Friend WithEvents bt_disconnect As System.Windows.Forms.Button
    Friend WithEvents gb_line_feed As System.Windows.Forms.GroupBox
    Friend WithEvents rb_cr As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cr_lf As System.Windows.Forms.RadioButton
    Friend WithEvents chb_ascii As System.Windows.Forms.CheckBox
    Friend WithEvents chb_hex As System.Windows.Forms.CheckBox
    Friend WithEvents rb_none As System.Windows.Forms.RadioButton
    Friend WithEvents tb_send As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tb_sent_history As System.Windows.Forms.RichTextBox
    Friend WithEvents tb_receive_buffer_bytes As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tb_received_bytes As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tb_sent_bytes As System.Windows.Forms.TextBox
    Friend WithEvents tb_receive_dec As System.Windows.Forms.RichTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chb_dec As System.Windows.Forms.CheckBox
    Friend WithEvents bt_send As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbar_configuration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbar_options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbar_ascii_table As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbar_load_config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbar_save_config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mbar_font As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceiveASCIIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmb_block_delay As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_write_buffer As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_read_buffer As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_baud As System.Windows.Forms.ComboBox
    Friend WithEvents mbar_macro As System.Windows.Forms.ToolStripMenuItem
End Class
