Imports System.IO
Imports System.Text

''' <summary>
''' One test a job, each from the main window as a user runs it.
''' </summary>
Public Class JobTests
    Inherits TestBase

    ''' <summary>
    ''' The search word sits in the second line of Sample, so every file written from Sample has
    ''' exactly one match, and the replace test can predict each rewritten file with Sample.Replace.
    ''' </summary>
    Private Const Sample As String = "RalnoNix sample" & vbCrLf & "これは日本語の文です。" & vbCrLf
    Private Const Word As String = "日本語"
    Private Const NewWord As String = "置換後"

    ' One file in each code, with the byte order mark it starts with.
    Private Shared ReadOnly Samples As (Name As String, Code As String, Enc As Encoding, Bom As Byte())() = {
        ("sjis.txt", "SJIS", Encoding.GetEncoding(932), New Byte() {}),
        ("jis.txt", "JIS", Encoding.GetEncoding(50220), New Byte() {}),
        ("euc.txt", "EUC", Encoding.GetEncoding(51932), New Byte() {}),
        ("utf16.txt", "UNICODE", Encoding.Unicode, New Byte() {&HFF, &HFE}),
        ("utf7.txt", "UTF7", Encoding.UTF7, New Byte() {}),
        ("utf8.txt", "UTF8", New UTF8Encoding(False), New Byte() {}),
        ("utf8bom.txt", "UTF8", New UTF8Encoding(False), New Byte() {&HEF, &HBB, &HBF})}

    ''' <summary>
    ''' Writes seven coded files plus none.txt, which has no match, and other.log, which matches but
    ''' is left out by the *.txt pattern. It returns all nine paths so a test can compare every file
    ''' byte for byte.
    ''' </summary>
    Private Function WriteSamples() As String()
        For Each s In Samples
            File.WriteAllBytes(Path.Combine(Folder, s.Name), s.Bom.Concat(s.Enc.GetBytes(Sample)).ToArray())
        Next
        File.WriteAllText(Path.Combine(Folder, "none.txt"), "no match here")
        File.WriteAllText(Path.Combine(Folder, "other.log"), Sample)
        Return Directory.GetFiles(Folder)
    End Function

    ''' <summary>
    ''' The *.txt pattern keeps other.log out of both search and replace, so results list only the
    ''' Samples files.
    ''' </summary>
    Private Function Fill(form As main, target As String, Optional replace As String = "") As main
        form.SearchDir.Text = Folder
        form.SearchFile.Text = "*.txt"
        form.TextTarget.Text = target
        form.TextReplace.Text = replace
        Return form
    End Function

    Private Shared Function Status(form As main) As String
        Return form.StatusBar.Items(0).Text
    End Function

    ''' <summary>
    ''' A second main window reads the saved .dat, and each history list must hold exactly the one
    ''' value typed before the first window closed.
    ''' </summary>
    Private Sub AssertNextStartLists(target As String, replace As String)
        Assert.True(File.Exists(DatPath))
        Dim again = OpenMain()
        Assert.Equal({Folder}, again.SearchDir.Items.Cast(Of String))
        Assert.Equal({"*.txt"}, again.SearchFile.Items.Cast(Of String))
        Assert.Equal({target}, again.TextTarget.Items.Cast(Of String))
        Assert.Equal({replace}, again.TextReplace.Items.Cast(Of String))
        again.Dispose()
    End Sub

    <Fact>
    Public Sub StartOpensTheMainWindow()
        Dim form = OpenMain()
        Assert.Equal("RalnoNix", form.Text)
        Assert.NotNull(form.Icon)
        Assert.Equal({"ファイル(&F)", "ヘルプ(&H)"}, form.MenuBar.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        ' TestBase deletes the settings file first, so a fresh start has empty history lists.
        Assert.Empty(form.SearchDir.Items)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub ChooseFolderTakesTheFolderOnOkOnly()
        Dim form = OpenMain()
        form.SearchDir.Text = Folder
        ' With no answer the folder dialog is just closed, which counts as a cancel and must leave
        ' the typed folder in place.
        WithModals(Sub() form.SelectDir.PerformClick())
        Assert.Equal(Folder, form.SearchDir.Text)

        WithModals(Sub() form.SelectDir.PerformClick(),
                   Sub(f)
                       Dim tree = f.Controls.OfType(Of TreeView).Single()
                       tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Personal")
                       f.AcceptButton.PerformClick()
                   End Sub)
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), form.SearchDir.Text)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub SearchListsEachMatchingFileWithItsCode()
        WriteSamples()
        Dim inSub = Path.Combine(Folder, "sub", "deep.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(inSub))
        File.WriteAllBytes(inSub, Encoding.GetEncoding(932).GetBytes(Sample))
        Dim form = Fill(OpenMain(), Word)

        form.ExecGrep.PerformClick()
        ' PadRight(7) pads each code to the width of "UNICODE", for example "SJIS" plus three
        ' spaces, then " | " and the path. none.txt has no match and other.log is not *.txt, so
        ' neither appears.
        Assert.Equal(Samples.Select(Function(s) s.Code.PadRight(7) & " | " & Path.Combine(Folder, s.Name)).OrderBy(Function(l) l),
                     form.Result.Items.Cast(Of String).OrderBy(Function(l) l))
        Assert.Equal("検索完了", Status(form))

        form.FlgSubdir.Checked = True
        form.ExecGrep.PerformClick()
        Assert.Contains("SJIS    | " & inSub, form.Result.Items.Cast(Of String))
        ' With subfolders on, the SJIS file in sub is added: 7 + 1 = 8 lines.
        Assert.Equal(Samples.Length + 1, form.Result.Items.Count)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub ReplaceRewritesEachFileInItsOwnCode()
        Dim files = WriteSamples()
        Dim form = Fill(OpenMain(), "", NewWord)

        Dim before = files.Select(Function(f) File.ReadAllBytes(f)).ToList()
        ' An empty search word raises one message box and sets the status. The byte comparison
        ' proves no file was touched.
        Assert.Equal(1, WithModals(Sub() form.ExecReplace.PerformClick()))
        Assert.Equal("検索文字列は必ず入力してください。", Status(form))
        Assert.Equal(before, files.Select(Function(f) File.ReadAllBytes(f)))

        form.TextTarget.Text = Word
        ' A successful replace also shows one modal window before it finishes.
        Assert.Equal(1, WithModals(Sub() form.ExecReplace.PerformClick()))
        Assert.Equal("置換完了", Status(form))
        For Each s In Samples
            Dim file = Path.Combine(Folder, s.Name)
            ' Each file must come back in its own code with its own mark, so utf16.txt keeps FF FE
            ' and utf8bom.txt keeps EF BB BF.
            Assert.Equal(s.Bom.Concat(s.Enc.GetBytes(Sample.Replace(Word, NewWord))), IO.File.ReadAllBytes(file))
            Assert.Contains("置換済 | " & s.Code.PadRight(7) & " | " & file, form.Result.Items.Cast(Of String))
        Next
        Assert.Equal(Samples.Length, form.Result.Items.Count)
        form.Dispose()

        ' A file held open by another reader cannot be rewritten: the error is shown and it is not counted as replaced.
        Dim held = Path.Combine(Folder, "sjis.txt")
        Dim grep As New TextGrep(held)
        ' Starting from True lets the assertion prove the call itself returned False.
        Dim replaced = True
        ' FileShare.Read lets others read but refuses any writer while this handle is open.
        Using reader = File.Open(held, FileMode.Open, FileAccess.Read, FileShare.Read)
            Assert.Equal(1, WithModals(Sub() replaced = grep.replaceString(NewWord, Word)))
        End Using
        Assert.False(replaced)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheHistoryForTheNextStart()
        Fill(OpenMain(), Word, NewWord).Close()
        AssertNextStartLists(Word, NewWord)
    End Sub

    <Fact>
    Public Sub ExitSavesTheHistoryToo()
        Dim form = Fill(OpenMain(), "old", "new")
        form.MenuExit.PerformClick()
        Assert.True(form.IsDisposed)
        AssertNextStartLists("old", "new")
    End Sub

    <Fact>
    Public Sub VersionDialogShowsTheAssemblyVersion()
        Dim form = OpenMain()
        Dim dialog As version_dialog = Nothing
        Dim shown As String = Nothing
        WithModals(Sub() form.MenuVersion.PerformClick(),
                   Sub(f)
                       dialog = DirectCast(f, version_dialog)
                       shown = dialog.version_value.Text
                       dialog.OK_Button.PerformClick()
                   End Sub)
        Assert.Equal(GetType(main).Assembly.GetName().Version.ToString(), shown)
        Assert.Equal(DialogResult.OK, dialog.DialogResult)
        form.Dispose()
    End Sub

End Class
