<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form32
    Inherits _2年連立文章.Form12

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form32
        '
        Me.Name = "Form32"
        Me.Text = "Form32"
        Me.ResumeLayout(False)

    End Sub
End Class
