''' <summary>
''' Shows the application's version number in a dialog and closes it with an OK result when the OK
''' button is clicked.
''' </summary>
Public Class version_dialog

    ' バージョンダイアログ

    Private Sub version_dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' バージョン情報名表示
        version_value.Text = My.Application.Info.Version.ToString()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
