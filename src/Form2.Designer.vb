<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Wb = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'Wb
        '
        Me.Wb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wb.Location = New System.Drawing.Point(0, 0)
        Me.Wb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Wb.Name = "Wb"
        Me.Wb.ScriptErrorsSuppressed = True
        Me.Wb.Size = New System.Drawing.Size(996, 528)
        Me.Wb.TabIndex = 0
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 528)
        Me.Controls.Add(Me.Wb)
        Me.Name = "Form2"
        Me.Text = "検索結果"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Wb As System.Windows.Forms.WebBrowser
End Class
