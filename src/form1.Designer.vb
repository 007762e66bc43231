<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LChouJiangQiShu = New System.Windows.Forms.Label()
        Me.LWenOrImgStr = New System.Windows.Forms.Label()
        Me.LYiChouWanJiang = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LChouJiangQiShu
        '
        Me.LChouJiangQiShu.AutoSize = True
        Me.LChouJiangQiShu.Location = New System.Drawing.Point(12, 12)
        Me.LChouJiangQiShu.Name = "LChouJiangQiShu"
        '
        'LWenOrImgStr
        '
        Me.LWenOrImgStr.AutoSize = True
        Me.LWenOrImgStr.Location = New System.Drawing.Point(12, 36)
        Me.LWenOrImgStr.Name = "LWenOrImgStr"
        '
        'LYiChouWanJiang
        '
        Me.LYiChouWanJiang.AutoSize = True
        Me.LYiChouWanJiang.Location = New System.Drawing.Point(12, 60)
        Me.LYiChouWanJiang.Name = "LYiChouWanJiang"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(300, 90)
        Me.Controls.Add(Me.LChouJiangQiShu)
        Me.Controls.Add(Me.LWenOrImgStr)
        Me.Controls.Add(Me.LYiChouWanJiang)
        Me.Name = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LChouJiangQiShu As System.Windows.Forms.Label
    Friend WithEvents LWenOrImgStr As System.Windows.Forms.Label
    Friend WithEvents LYiChouWanJiang As System.Windows.Forms.Label
End Class
