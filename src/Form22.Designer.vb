<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form22
    Inherits _2年連立文章.Form12

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Form22
        '
        Me.Name = "Form22"
        Me.Text = "Form22"
        Me.ResumeLayout(False)

    End Sub
End Class
