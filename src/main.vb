' Runs a Windows Forms grep-and-replace tool over files chosen by folder, file pattern and a
' subfolder flag. Load fills four combo boxes from the stored Settings collections, and FormClosed
' hands each box's current text back to Settings and saves, so past values reappear next run. The
' search and replace handlers both get the file list from Common.getFileCollection and run a new
' TextGrep per file, listing matches in Result. updateStatus keeps the status bar at a single
' message.
Imports System.Collections.ObjectModel

Public Class main

    ''' <summary>
    ''' 設定
    ''' </summary>
    ''' <value>設定</value>
    ''' <returns>設定</returns>
    ''' <remarks></remarks>
    Private Property appSettings As Settings

    ''' <summary>
    ''' フォームロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub main_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load

        ' 設定ファイルの読み込み
        Try
            
            ' プロパティの初期化
            appSettings = New Settings

            ' Reused by all four loops; each loop clears its box first, so its items are exactly
            ' what getCollection returns, in that order.
            Dim item As String

            ' 検索ディレクトリのコレクションを格納
            SearchDir.Items.Clear()
            For Each item In appSettings.getCollection(Settings.KEY_SEARCH_DIR)
                SearchDir.Items.Add(item)
            Next item

            ' 検索ファイル名のコレクションを格納
            SearchFile.Items.Clear()
            For Each item In appSettings.getCollection(Settings.KEY_SEARCH_FILE)
                SearchFile.Items.Add(item)
            Next item

            ' 検索文字列のコレクションを格納
            TextTarget.Items.Clear()
            For Each item In appSettings.getCollection(Settings.KEY_TEXT_TARGET)
                TextTarget.Items.Add(item)
            Next item

            ' 置換文字列のコレクションを格納
            TextReplace.Items.Clear()
            For Each item In appSettings.getCollection(Settings.KEY_TEXT_REPLACE)
                TextReplace.Items.Add(item)
            Next item

        Catch ex As Exception
            ' Any failure here, including the Settings constructor, ends the program, since the
            ' search boxes would otherwise have no history to work with.
            MsgBox(ex.Message + vbCrLf + "アプリケーションを終了します。", MsgBoxStyle.Critical)
            Application.Exit()
        End Try

    End Sub

    ''' <summary>
    ''' フォームクローズ時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub main_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' If appSettings was never assigned because Load failed early, the first call throws and
        ' the empty Catch absorbs it, so closing never shows an error.
        Try
            ' Only each box's current Text is passed; the drop-down items already came from the
            ' settings.
            appSettings.addCollection(Settings.KEY_SEARCH_DIR, SearchDir.Text)
            appSettings.addCollection(Settings.KEY_SEARCH_FILE, SearchFile.Text)
            appSettings.addCollection(Settings.KEY_TEXT_TARGET, TextTarget.Text)
            appSettings.addCollection(Settings.KEY_TEXT_REPLACE, TextReplace.Text)

            ' Save runs only after all four adds succeed, so an exception in any add leaves the
            ' file unwritten.
            appSettings.Save()

        Catch ex As Exception
            ' 設定保存失敗時は何もしない
        End Try

    End Sub

    ''' <summary>
    ''' メニューバー「終了」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuExit_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MenuExit.Click

        ' Closing the main form ends the program and raises FormClosed, so main_FormClosed saves the entered values.
        Me.Close()

    End Sub

    ''' <summary>
    ''' メニューバー「バージョン」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuVersion_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MenuVersion.Click

        ' Modal, so the main form is blocked until the version dialog closes.
        version_dialog.ShowDialog()

    End Sub

    ''' <summary>
    ''' 参照
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectDir_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles SelectDir.Click

        ' Declared outside Try so the Finally block can reach it.
        Dim dialog As FolderBrowserDialog

        Try

            dialog = New FolderBrowserDialog

            dialog.Description = "フォルダ選択"
            ' MyComputer as root lets the user browse every drive.
            dialog.RootFolder = Environment.SpecialFolder.MyComputer

            ' フォルダ選択ダイアログを表示
            dialog.SelectedPath = SearchDir.Text

            ' Only OK overwrites SearchDir; Cancel keeps the text that was there.
            If dialog.ShowDialog = DialogResult.OK Then
                ' フォルダ選択時テキストボックスに格納
                SearchDir.Text = dialog.SelectedPath
            End If
            dialog.Dispose()

        Catch ex As Exception
            ' フォルダ選択失敗の場合は何もしない
        Finally
            dialog = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 検索実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ExecGrep_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles ExecGrep.Click

        ' Declared before Try so Finally can clear it whichever way the handler leaves.
        Dim FileCollection As ReadOnlyCollection(Of String)

        Try
            updateStatus("検索中")

            ' リストボックスをクリア
            Result.Items.Clear()

            ' The folder, pattern and FlgSubdir state are read at click time, so edits made since
            ' the last run apply.
            FileCollection = Common.getFileCollection(SearchDir.Text, SearchFile.Text, FlgSubdir.Checked)

            Dim filePath As String

            ' 指定された拡張子ファイル
            For Each filePath In FileCollection

                ' A new TextGrep per file, so no state carries between files.
                Dim grep As New TextGrep(filePath)

                ' テキスト検索
                If grep.grepString(TextTarget.Text) Then
                    ' PadRight aligns the code column: a 3-character code gets 4 spaces, so the
                    ' path starts at character 11 after " | "; codes longer than 7 are not cut.
                    Result.Items.Add(grep.getCode().PadRight(7, " ") + " | " + filePath)
                End If

                grep = Nothing

            Next filePath

            updateStatus("検索完了")

        Catch ex As Exception
            ' One failing file stops the whole loop; rows already added to Result remain.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            updateStatus("検索中止")
        Finally
            FileCollection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 置換実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ExecReplace_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ExecReplace.Click

        Dim FileCollection As ReadOnlyCollection(Of String)
        Dim grep As TextGrep

        Try

            ' Only replace refuses an empty search string; the search handler passes it to
            ' grepString unchanged.
            If TextTarget.Text = "" Then
                MsgBox("検索文字列は必ず入力してください。", MsgBoxStyle.Exclamation)
                updateStatus("検索文字列は必ず入力してください。")
                Exit Sub
            End If

            updateStatus("置換中")

            ' リストボックスをクリア
            Result.Items.Clear()

            FileCollection = Common.getFileCollection(SearchDir.Text, SearchFile.Text, FlgSubdir.Checked)

            Dim filePath As String
            ' 指定された拡張子ファイル
            For Each filePath In FileCollection
                grep = New TextGrep(filePath)

                ' テキスト置換
                If grep.replaceString(TextTarget.Text, TextReplace.Text) Then
                    ' The "置換済" prefix marks rows from a replace run, as opposed to search rows,
                    ' which start with the code.
                    Result.Items.Add("置換済 | " + grep.getCode().PadRight(7, " ") + " | " + filePath)
                End If

                grep = Nothing
            Next filePath

            ' Shown even when no file was replaced and Result is empty.
            MsgBox("置換完了", MsgBoxStyle.Information)
            updateStatus("置換完了")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            updateStatus("置換失敗")
        Finally
            FileCollection = Nothing
            grep = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' ステータスバーのステータスを更新する
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub updateStatus(ByVal message As String)
        Try
            ' Clearing before Add leaves exactly one item, so the bar shows only the latest
            ' message.
            StatusBar.Items.Clear()
            StatusBar.Items.Add(message)
        Catch ex As Exception
            ' Rethrown so the calling handler's Catch shows the error and stops its run.
            Throw ex
        End Try
    End Sub
End Class
