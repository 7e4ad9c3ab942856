<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASC_table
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
        Me.dgv_asc = New System.Windows.Forms.DataGridView()
        Me.col_dec = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_hex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_char = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv_asc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_asc
        '
        Me.dgv_asc.AllowUserToAddRows = False
        Me.dgv_asc.AllowUserToDeleteRows = False
        Me.dgv_asc.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgv_asc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_asc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_dec, Me.col_hex, Me.col_char, Me.col_description})
        Me.dgv_asc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_asc.Location = New System.Drawing.Point(0, 0)
        Me.dgv_asc.Name = "dgv_asc"
        Me.dgv_asc.ReadOnly = True
        Me.dgv_asc.RowHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.dgv_asc.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_asc.Size = New System.Drawing.Size(384, 561)
        Me.dgv_asc.TabIndex = 0
        '
        'col_dec
        '
        Me.col_dec.HeaderText = "Dec"
        Me.col_dec.Name = "col_dec"
        Me.col_dec.ReadOnly = True
        Me.col_dec.Width = 60
        '
        'col_hex
        '
        Me.col_hex.HeaderText = "Hex"
        Me.col_hex.Name = "col_hex"
        Me.col_hex.ReadOnly = True
        Me.col_hex.Width = 60
        '
        'col_char
        '
        Me.col_char.HeaderText = "Char"
        Me.col_char.Name = "col_char"
        Me.col_char.ReadOnly = True
        Me.col_char.Width = 60
        '
        'col_description
        '
        Me.col_description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_description.HeaderText = "Description"
        Me.col_description.Name = "col_description"
        Me.col_description.ReadOnly = True
        '
        'ASC_table
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 561)
        Me.Controls.Add(Me.dgv_asc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ASC_table"
        Me.Text = "ASCII table"
        CType(Me.dgv_asc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents dgv_asc As System.Windows.Forms.DataGridView
    Friend WithEvents col_dec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_hex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_char As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_description As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
