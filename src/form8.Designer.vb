<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form8
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Q2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Q4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Q10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Q2, Me.Q4, Me.Q10})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        '
        'Q2
        '
        Me.Q2.DataPropertyName = "q2"
        Me.Q2.HeaderText = "奖项名"
        Me.Q2.Name = "Q2"
        '
        'Q4
        '
        Me.Q4.DataPropertyName = "q4"
        Me.Q4.HeaderText = "中奖号码"
        Me.Q4.Name = "Q4"
        '
        'Q10
        '
        Me.Q10.DataPropertyName = "q10"
        Me.Q10.HeaderText = "奖品"
        Me.Q10.Name = "Q10"
        '
        'Form8
        '
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "Form8"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Q2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Q4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Q10 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
