<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GDC_settings_dialog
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tb_iter = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tb_slit_width = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tb_smooth_algo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tb_smooth_width = New System.Windows.Forms.TextBox()
        Me.chb_moving_average = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(27, 180)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(254, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(30, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(157, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Iterations"
        '
        'tb_iter
        '
        Me.tb_iter.Location = New System.Drawing.Point(185, 15)
        Me.tb_iter.Name = "tb_iter"
        Me.tb_iter.Size = New System.Drawing.Size(100, 20)
        Me.tb_iter.TabIndex = 2
        Me.tb_iter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Slit width (FWHM in pixels)"
        '
        'tb_slit_width
        '
        Me.tb_slit_width.Location = New System.Drawing.Point(185, 47)
        Me.tb_slit_width.Name = "tb_slit_width"
        Me.tb_slit_width.Size = New System.Drawing.Size(100, 20)
        Me.tb_slit_width.TabIndex = 4
        Me.tb_slit_width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Smoothing algorithm (1 = MA, 2 = FT)"
        '
        'tb_smooth_algo
        '
        Me.tb_smooth_algo.Location = New System.Drawing.Point(185, 79)
        Me.tb_smooth_algo.Name = "tb_smooth_algo"
        Me.tb_smooth_algo.Size = New System.Drawing.Size(100, 20)
        Me.tb_smooth_algo.TabIndex = 6
        Me.tb_smooth_algo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Smoothing width"
        '
        'tb_smooth_width
        '
        Me.tb_smooth_width.Location = New System.Drawing.Point(185, 111)
        Me.tb_smooth_width.Name = "tb_smooth_width"
        Me.tb_smooth_width.Size = New System.Drawing.Size(100, 20)
        Me.tb_smooth_width.TabIndex = 8
        Me.tb_smooth_width.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chb_moving_average
        '
        Me.chb_moving_average.AutoSize = True
        Me.chb_moving_average.Location = New System.Drawing.Point(15, 146)
        Me.chb_moving_average.Name = "chb_moving_average"
        Me.chb_moving_average.Size = New System.Drawing.Size(160, 17)
        Me.chb_moving_average.TabIndex = 10
        Me.chb_moving_average.Text = "Moving average (MA) instead of Gauss"
        Me.chb_moving_average.UseVisualStyleBackColor = True
        '
        'GDC_settings_dialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(297, 221)
        Me.Controls.Add(Me.chb_moving_average)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tb_smooth_width)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tb_smooth_algo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tb_slit_width)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_iter)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GDC_settings_dialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GDC settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_iter As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tb_slit_width As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tb_smooth_algo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_smooth_width As System.Windows.Forms.TextBox
    Friend WithEvents chb_moving_average As System.Windows.Forms.CheckBox

End Class
