<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form52
    Inherits _2年連立文章.Form12

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form52
        '
        Me.Name = "Form52"
        Me.Text = "Form52"
        Me.ResumeLayout(False)

    End Sub
End Class
