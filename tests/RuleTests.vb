Imports System.IO
Imports System.Text

''' <summary>
''' The rules the jobs rest on: the history lists, the character-code detection, a failed search.
''' </summary>
Public Class RuleTests
    Inherits TestBase

    <Fact>
    Public Sub HistoryListIsNewestFirstAtMostFiveWithNoBlanksOrRepeats()
        Dim settings As New Settings
        For Each value In {"e", "d", "c", "a", "b", "", "a", "f"}
            settings.addCollection(Settings.KEY_TEXT_TARGET, value)
        Next
        settings.Save()

        ' Newest first: "f", then the second "a" moved ahead of "b", "c" and "d". The blank is
        ' skipped, and "e", sixth, falls off.
        Assert.Equal({"f", "a", "b", "c", "d"}, New Settings().getCollection(Settings.KEY_TEXT_TARGET).Cast(Of String))
    End Sub

    <Fact>
    Public Sub UnreadableSettingsFileGivesFourEmptyLists()
        ' The second value is not valid Base64, and the whole file is then dropped, so all four
        ' lists start empty.
        File.WriteAllText(DatPath, Settings.KEY_SEARCH_DIR & vbTab & "RGly" & vbLf & Settings.KEY_SEARCH_FILE & vbTab & "not base64!")
        Dim form = OpenMain()
        Assert.Empty(form.SearchDir.Items)
        Assert.Empty(form.SearchFile.Items)
        Assert.Empty(form.TextTarget.Items)
        Assert.Empty(form.TextReplace.Items)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub DetectionTellsPlainTextUtf16AndBinaryApart()
        Dim cases = {
            ("ASCII", Encoding.ASCII.GetBytes("x = a+b; i++; c = d + e")),
            ("UNICODE", Encoding.Unicode.GetBytes("no mark, 日本語")),
            ("BIN", New Byte() {&H4D, &H5A, 0, 0, 3, 0}),
            ("BIN", New Byte() {&H41, &H80, &H7F, &HFF})}
        For Each c In cases
            ' The byte count is added to the name so the two BIN cases write separate files.
            Dim file = Path.Combine(Folder, c.Item1 & c.Item2.Length)
            IO.File.WriteAllBytes(file, c.Item2)
            Assert.Equal(c.Item1, New TextGrep(file).getCode())
        Next
    End Sub

    <Fact>
    Public Sub SearchInAMissingFolderShowsTheErrorAndListsNothing()
        Dim form = OpenMain()
        form.SearchDir.Text = Path.Combine(Folder, "missing")
        form.TextTarget.Text = "x"
        ' The missing folder gives exactly one error box, and no result line is added.
        Assert.Equal(1, WithModals(Sub() form.ExecGrep.PerformClick()))
        Assert.Empty(form.Result.Items)
        form.Dispose()
    End Sub

End Class
