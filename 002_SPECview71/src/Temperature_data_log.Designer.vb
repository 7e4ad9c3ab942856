<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class temperature_data_log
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_temperature_log = New System.Windows.Forms.DataGridView()
        Me.col_date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_temp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv_temperature_log, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_temperature_log
        '
        Me.dgv_temperature_log.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_temperature_log.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_temperature_log.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_temperature_log.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_date, Me.col_time, Me.col_temp})
        Me.dgv_temperature_log.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_temperature_log.Location = New System.Drawing.Point(0, 0)
        Me.dgv_temperature_log.Name = "dgv_temperature_log"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_temperature_log.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_temperature_log.RowHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgv_temperature_log.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_temperature_log.Size = New System.Drawing.Size(303, 587)
        Me.dgv_temperature_log.TabIndex = 0
        '
        'col_date
        '
        Me.col_date.HeaderText = "Date"
        Me.col_date.Name = "col_date"
        Me.col_date.ReadOnly = True
        '
        'col_time
        '
        Me.col_time.HeaderText = "Time"
        Me.col_time.Name = "col_time"
        Me.col_time.ReadOnly = True
        '
        'col_temp
        '
        Me.col_temp.HeaderText = "Temperature [°C]"
        Me.col_temp.Name = "col_temp"
        Me.col_temp.ReadOnly = True
        '
        'temperature_data_log
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 587)
        Me.Controls.Add(Me.dgv_temperature_log)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "temperature_data_log"
        Me.Text = "Temperature log"
        CType(Me.dgv_temperature_log, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents dgv_temperature_log As System.Windows.Forms.DataGridView
    Friend WithEvents col_date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_temp As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
