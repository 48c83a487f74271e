<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form42
    Inherits _2年連立文章.Form12

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form42
        '
        Me.Name = "Form42"
        Me.Text = "Form42"
        Me.ResumeLayout(False)

    End Sub
End Class
