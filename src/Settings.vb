Imports System.IO
Imports System.Text

Public Class Settings
    ' file path

    Private file_path As String

    ' 設定保存用のハッシュ
    ' KEY : File, Dir, TextTarget, TextReplace
    Private hash_data As System.Collections.Hashtable

    Public Const KEY_SEARCH_DIR As String = "search_dir"
    Public Const KEY_SEARCH_FILE As String = "search_file"
    Public Const KEY_TEXT_TARGET As String = "text_target"
    Public Const KEY_TEXT_REPLACE As String = "text_replace"

    Private Const MAX_LENGTH As Integer = 5

    Public Sub New()

        ' An app run as tool.exe uses tool.dat in its startup folder.
        file_path = System.Windows.Forms.Application.StartupPath + "\" + Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) + ".dat"

        Dim reader As StreamReader = Nothing

        Try
            reader = New StreamReader(file_path, Encoding.UTF8)
            hash_data = New Hashtable()

            ' 1行 = キー + タブ + Base64(UTF-8) の値
            Dim line As String = reader.ReadLine()
            Do While line IsNot Nothing
                Dim pos As Integer = line.IndexOf(ControlChars.Tab)
                ' Lines with no tab (pos = -1) or an empty key (pos = 0) are skipped.
                If pos > 0 Then
                    Dim key As String = line.Substring(0, pos)
                    If Not hash_data.ContainsKey(key) Then
                        hash_data.Add(key, New Collection())
                    End If
                    ' Repeated keys build up one list in file order. Invalid Base64 throws into
                    ' the Catch, which discards what was already read.
                    CType(hash_data(key), Collection).Add(Encoding.UTF8.GetString(Convert.FromBase64String(line.Substring(pos + 1))))
                End If
                line = reader.ReadLine()
            Loop

        Catch ex As Exception
            ' ファイルが存在しない場合など（初回起動時）

            hash_data = New Hashtable()
            hash_data.Add(KEY_SEARCH_DIR, New Collection())
            hash_data.Add(KEY_SEARCH_FILE, New Collection())
            hash_data.Add(KEY_TEXT_TARGET, New Collection())
            hash_data.Add(KEY_TEXT_REPLACE, New Collection())

        Finally

            If reader IsNot Nothing Then
                reader.Close()
            End If

            reader = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' 情報を保存する
    ''' </summary>
    Public Sub Save()

        Dim writer As StreamWriter = Nothing

        Try

            writer = New StreamWriter(file_path, False, Encoding.UTF8)
            For Each key As Object In hash_data.Keys
                Dim c As Collection = TryCast(hash_data(key), Collection)
                If c IsNot Nothing Then
                    For Each item As Object In c
                        ' Base64 stops tabs and line breaks inside a value from breaking the
                        ' one-entry-per-line format.
                        writer.WriteLine(CStr(key) & ControlChars.Tab & Convert.ToBase64String(Encoding.UTF8.GetBytes(CStr(item))))
                    Next
                End If
            Next

        Catch ex As Exception
            Throw ex
        Finally

            If writer IsNot Nothing Then
                writer.Close()
            End If
            writer = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' 設定項目からコレクションを取得する
    ''' </summary>
    Public Function getCollection(key As String) As Collection

        Dim c As Collection

        Try
            ' A missing key yields Nothing, so callers get an empty list that is not stored rather
            ' than Nothing.
            c = CType(hash_data(key), Collection)
            If c Is Nothing Then
                c = New Collection()
            End If
        Catch ex As Exception
            c = New Collection()
        End Try

        Return c

    End Function

    ''' <summary>
    ''' 設定項目にリストを追加する
    ''' </summary>
    Public Function addCollection(key As String, value As String) As Collection

        Dim c As Collection
        Dim add As Collection
        Try

            c = Me.getCollection(key)
            add = New Collection()

            If value <> "" Then
                add.Add(value)
            End If
            For Each item As String In c

                ' Example with MAX_LENGTH 5: list a,b,c,d,e plus c gives c,a,b,d,e, and plus f
                ' gives f,a,b,c,d, dropping e. Blank entries are dropped too.
                If item <> "" And value <> item And add.Count < MAX_LENGTH Then
                    add.Add(item)
                End If

            Next

            ' Replaces the stored list rather than editing it, so a list returned earlier by
            ' getCollection keeps its old contents.
            hash_data(key) = add

        Catch ex As Exception
            add = New Collection()
        End Try

        Return add

    End Function


End Class
