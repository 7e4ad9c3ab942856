<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gauss_fit_results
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tb_sub_pixel = New System.Windows.Forms.TextBox()
        Me.tb_fwhm = New System.Windows.Forms.TextBox()
        Me.tb_area = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(155, 104)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Max index :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "FWHM :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Area :"
        '
        'tb_sub_pixel
        '
        Me.tb_sub_pixel.Location = New System.Drawing.Point(100, 12)
        Me.tb_sub_pixel.Name = "tb_sub_pixel"
        Me.tb_sub_pixel.ReadOnly = True
        Me.tb_sub_pixel.Size = New System.Drawing.Size(122, 20)
        Me.tb_sub_pixel.TabIndex = 4
        '
        'tb_fwhm
        '
        Me.tb_fwhm.Location = New System.Drawing.Point(100, 38)
        Me.tb_fwhm.Name = "tb_fwhm"
        Me.tb_fwhm.ReadOnly = True
        Me.tb_fwhm.Size = New System.Drawing.Size(122, 20)
        Me.tb_fwhm.TabIndex = 5
        '
        'tb_area
        '
        Me.tb_area.Location = New System.Drawing.Point(100, 64)
        Me.tb_area.Name = "tb_area"
        Me.tb_area.ReadOnly = True
        Me.tb_area.Size = New System.Drawing.Size(122, 20)
        Me.tb_area.TabIndex = 6
        '
        'gauss_fit_results
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(234, 139)
        Me.Controls.Add(Me.tb_area)
        Me.Controls.Add(Me.tb_fwhm)
        Me.Controls.Add(Me.tb_sub_pixel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "gauss_fit_results"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gauss fit results"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents tb_sub_pixel As System.Windows.Forms.TextBox
    Public WithEvents tb_fwhm As System.Windows.Forms.TextBox
    Public WithEvents tb_area As System.Windows.Forms.TextBox
End Class
