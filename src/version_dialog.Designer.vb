<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class version_dialog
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.version_title = New System.Windows.Forms.Label()
        Me.version_value = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(65, 53)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'version_title
        '
        Me.version_title.AutoSize = True
        Me.version_title.Location = New System.Drawing.Point(28, 24)
        Me.version_title.Name = "version_title"
        Me.version_title.Size = New System.Drawing.Size(94, 12)
        Me.version_title.TabIndex = 1
        Me.version_title.Text = "RalnoNix Version"
        '
        'version_value
        '
        Me.version_value.AutoSize = True
        Me.version_value.Location = New System.Drawing.Point(128, 24)
        Me.version_value.Name = "version_value"
        Me.version_value.Size = New System.Drawing.Size(27, 12)
        Me.version_value.TabIndex = 2
        Me.version_value.Text = "1.0.0"
        '
        'version_dialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(190, 94)
        Me.Controls.Add(Me.version_value)
        Me.Controls.Add(Me.version_title)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "version_dialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RalnoNix"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents version_title As System.Windows.Forms.Label
    Friend WithEvents version_value As System.Windows.Forms.Label

End Class
