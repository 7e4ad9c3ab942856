<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class data_logger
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_data_logger = New System.Windows.Forms.DataGridView()
        Me.x_data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.y_data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv_data_logger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_data_logger
        '
        Me.dgv_data_logger.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_data_logger.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_data_logger.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_data_logger.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.x_data, Me.y_data})
        Me.dgv_data_logger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_data_logger.Location = New System.Drawing.Point(0, 0)
        Me.dgv_data_logger.Name = "dgv_data_logger"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_data_logger.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_data_logger.RowHeadersVisible = False
        Me.dgv_data_logger.Size = New System.Drawing.Size(204, 753)
        Me.dgv_data_logger.TabIndex = 0
        '
        'x_data
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.x_data.DefaultCellStyle = DataGridViewCellStyle6
        Me.x_data.HeaderText = "X"
        Me.x_data.Name = "x_data"
        Me.x_data.ReadOnly = True
        Me.x_data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.x_data.ToolTipText = "X value plotted on the graph"
        '
        'y_data
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.y_data.DefaultCellStyle = DataGridViewCellStyle7
        Me.y_data.HeaderText = "Y"
        Me.y_data.Name = "y_data"
        Me.y_data.ReadOnly = True
        Me.y_data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.y_data.ToolTipText = "Y value plotted on the graph"
        '
        'data_logger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(204, 753)
        Me.Controls.Add(Me.dgv_data_logger)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "data_logger"
        Me.Text = "Data log"
        ' Set after the columns are made NotSortable: Mono checks their sort mode here at once, not at EndInit.
        Me.dgv_data_logger.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullColumnSelect
        CType(Me.dgv_data_logger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv_data_logger As System.Windows.Forms.DataGridView
    Friend WithEvents x_data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents y_data As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
