<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SearchDir = New System.Windows.Forms.ComboBox
        Me.SearchFile = New System.Windows.Forms.ComboBox
        Me.TextTarget = New System.Windows.Forms.ComboBox
        Me.TextReplace = New System.Windows.Forms.ComboBox
        Me.SelectDir = New System.Windows.Forms.Button
        Me.ExecGrep = New System.Windows.Forms.Button
        Me.ExecReplace = New System.Windows.Forms.Button
        Me.FlgSubdir = New System.Windows.Forms.CheckBox
        Me.Result = New System.Windows.Forms.ListBox
        Me.MenuBar = New System.Windows.Forms.MenuStrip
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.MenuBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "検索ディレクトリ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "検索ファイル名"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "検索文字列"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "置換文字列"
        '
        'SearchDir
        '
        Me.SearchDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchDir.FormattingEnabled = True
        Me.SearchDir.Location = New System.Drawing.Point(87, 30)
        Me.SearchDir.Name = "SearchDir"
        Me.SearchDir.Size = New System.Drawing.Size(301, 20)
        Me.SearchDir.TabIndex = 1
        '
        'SearchFile
        '
        Me.SearchFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchFile.FormattingEnabled = True
        Me.SearchFile.Location = New System.Drawing.Point(87, 55)
        Me.SearchFile.Name = "SearchFile"
        Me.SearchFile.Size = New System.Drawing.Size(301, 20)
        Me.SearchFile.TabIndex = 3
        '
        'TextTarget
        '
        Me.TextTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextTarget.FormattingEnabled = True
        Me.TextTarget.Location = New System.Drawing.Point(87, 80)
        Me.TextTarget.Name = "TextTarget"
        Me.TextTarget.Size = New System.Drawing.Size(301, 20)
        Me.TextTarget.TabIndex = 4
        '
        'TextReplace
        '
        Me.TextReplace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextReplace.FormattingEnabled = True
        Me.TextReplace.Location = New System.Drawing.Point(87, 105)
        Me.TextReplace.Name = "TextReplace"
        Me.TextReplace.Size = New System.Drawing.Size(301, 20)
        Me.TextReplace.TabIndex = 5
        '
        'SelectDir
        '
        Me.SelectDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectDir.Location = New System.Drawing.Point(396, 28)
        Me.SelectDir.Name = "SelectDir"
        Me.SelectDir.Size = New System.Drawing.Size(40, 23)
        Me.SelectDir.TabIndex = 2
        Me.SelectDir.Text = "参照"
        Me.SelectDir.UseVisualStyleBackColor = True
        '
        'ExecGrep
        '
        Me.ExecGrep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExecGrep.Location = New System.Drawing.Point(280, 131)
        Me.ExecGrep.Name = "ExecGrep"
        Me.ExecGrep.Size = New System.Drawing.Size(75, 23)
        Me.ExecGrep.TabIndex = 7
        Me.ExecGrep.Text = "検索"
        Me.ExecGrep.UseVisualStyleBackColor = True
        '
        'ExecReplace
        '
        Me.ExecReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExecReplace.Location = New System.Drawing.Point(361, 131)
        Me.ExecReplace.Name = "ExecReplace"
        Me.ExecReplace.Size = New System.Drawing.Size(75, 23)
        Me.ExecReplace.TabIndex = 8
        Me.ExecReplace.Text = "置換"
        Me.ExecReplace.UseVisualStyleBackColor = True
        '
        'FlgSubdir
        '
        Me.FlgSubdir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlgSubdir.AutoSize = True
        Me.FlgSubdir.Location = New System.Drawing.Point(142, 135)
        Me.FlgSubdir.Name = "FlgSubdir"
        Me.FlgSubdir.Size = New System.Drawing.Size(132, 16)
        Me.FlgSubdir.TabIndex = 6
        Me.FlgSubdir.Text = "サブディレクトリを含める"
        Me.FlgSubdir.UseVisualStyleBackColor = True
        '
        'Result
        '
        Me.Result.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Result.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Result.FormattingEnabled = True
        Me.Result.ItemHeight = 12
        Me.Result.Location = New System.Drawing.Point(0, 159)
        Me.Result.Name = "Result"
        Me.Result.Size = New System.Drawing.Size(442, 220)
        Me.Result.TabIndex = 9
        '
        'MenuBar
        '
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuHelp})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuBar"
        Me.MenuBar.Size = New System.Drawing.Size(442, 24)
        Me.MenuBar.TabIndex = 10
        Me.MenuBar.Text = "MenuStrip1"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuExit})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(66, 20)
        Me.MenuFile.Text = "ファイル(&F)"
        '
        'MenuExit
        '
        Me.MenuExit.Name = "MenuExit"
        Me.MenuExit.Size = New System.Drawing.Size(109, 22)
        Me.MenuExit.Text = "終了(&X)"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuVersion})
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(62, 20)
        Me.MenuHelp.Text = "ヘルプ(&H)"
        '
        'MenuVersion
        '
        Me.MenuVersion.Name = "MenuVersion"
        Me.MenuVersion.Size = New System.Drawing.Size(131, 22)
        Me.MenuVersion.Text = "バージョン(&V)"
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 381)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(442, 22)
        Me.StatusBar.TabIndex = 11
        Me.StatusBar.Text = "StatusStrip1"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 403)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.Result)
        Me.Controls.Add(Me.FlgSubdir)
        Me.Controls.Add(Me.ExecReplace)
        Me.Controls.Add(Me.ExecGrep)
        Me.Controls.Add(Me.SelectDir)
        Me.Controls.Add(Me.TextReplace)
        Me.Controls.Add(Me.TextTarget)
        Me.Controls.Add(Me.SearchFile)
        Me.Controls.Add(Me.SearchDir)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuBar
        Me.MinimumSize = New System.Drawing.Size(450, 430)
        Me.Name = "main"
        Me.Text = "RalnoNix"
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SearchDir As System.Windows.Forms.ComboBox
    Friend WithEvents SearchFile As System.Windows.Forms.ComboBox
    Friend WithEvents TextTarget As System.Windows.Forms.ComboBox
    Friend WithEvents TextReplace As System.Windows.Forms.ComboBox
    Friend WithEvents SelectDir As System.Windows.Forms.Button
    Friend WithEvents ExecGrep As System.Windows.Forms.Button
    Friend WithEvents ExecReplace As System.Windows.Forms.Button
    Friend WithEvents FlgSubdir As System.Windows.Forms.CheckBox
    Friend WithEvents Result As System.Windows.Forms.ListBox
    Friend WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip

End Class
