<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form62
    Inherits _2年連立文章.Form12

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form62
        '
        Me.Name = "Form62"
        Me.Text = "Form62"
        Me.ResumeLayout(False)

    End Sub
End Class
