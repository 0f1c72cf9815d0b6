' Loads a whole file, detects its character encoding through NonCodeNet, and keeps the decoded
' text for searching and rewriting. The constructor fills code, byte_data and uni_text, which the
' other methods read. replaceString checks for target, replaces it and hands the new text to
' saveText, which encodes it back with the detected encoding and overwrites the file. Errors are
' shown in a message box and turned into a False result, not thrown.
Imports System.IO

Public Class TextGrep

    ' 文字コード変換
    Private objNonCode As New NonCodeNet.NonCodeClass

    Private file_path As String
    Private code As String
    Private byte_data() As Byte
    Private uni_text As String
    Private count As Integer

    Public Sub New(path As String)

        Dim reader As BinaryReader = Nothing
        Dim fs As Stream = Nothing

        Try
            file_path = path

            fs = File.Open(path, FileMode.Open, FileAccess.Read)
            reader = New BinaryReader(fs)

            ' Reads the entire file into memory. The raw bytes are kept for decoding and for the
            ' BOM check when saving.
            byte_data = reader.ReadBytes(CInt(fs.Length))

            ' 文字コード判定
            code = objNonCode.GetCodeName(byte_data, False)
            setUniText()

        Catch ex As Exception
            ' On failure the object still exists with uni_text Nothing, so grepString then finds
            ' nothing.
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If

            reader = Nothing
            fs = Nothing
        End Try

    End Sub

    Private Sub setUniText()
        Try
            ' Picks the decoder that matches the detected code name. BIN and any unrecognised name
            ' are decoded as SJIS, the same fallback saveText uses when encoding.
            Select Case code
                Case "SJIS"
                    uni_text = objNonCode.SJIS_To_VbUnicode(byte_data)
                Case "JIS"
                    uni_text = objNonCode.JIS_To_VbUnicode(byte_data)
                Case "EUC"
                    uni_text = objNonCode.EUC_To_VbUnicode(byte_data)
                Case "UNICODE"
                    uni_text = objNonCode.UNICODE_To_VbUnicode(byte_data)
                Case "UTF7"
                    uni_text = objNonCode.UTF7_To_VbUnicode(byte_data)
                Case "UTF8"
                    uni_text = objNonCode.UTF8_To_VbUnicode(byte_data)
                Case "BIN"
                    uni_text = objNonCode.SJIS_To_VbUnicode(byte_data) ' BINは戻せないがどうしよう
                Case Else
                    uni_text = objNonCode.SJIS_To_VbUnicode(byte_data)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            uni_text = ""
        End Try
    End Sub

    ''' <summary>
    ''' 文字列の確認を行う
    ''' </summary>
    Public Function grepString(target As String) As Boolean

        Dim matched As Boolean = False

        Try
            count = 0
            ' InStr returns target's 1-based position, or 0 when target is absent or uni_text is
            ' Nothing or empty.
            If InStr(uni_text, target) > 0 Then
                matched = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            matched = False

        End Try

        Return matched

    End Function

    ''' <summary>
    ''' テキストファイル内の文字列を置き換える
    ''' </summary>
    Public Function replaceString(target As String, rep As String) As Boolean

        replaceString = False

        Try
            ' Writes the file only when target occurs, so a file with no match is left untouched
            ' and the result is False.
            If grepString(target) Then
                ' String.Replace substitutes every occurrence, e.g. "a-a" with target "a" and rep
                ' "b" becomes "b-b".
                replaceString = saveText(uni_text.Replace(target, rep))
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            replaceString = False

        End Try

    End Function

    ''' <summary>
    ''' 文字列データを実ファイルへ保存する。
    ''' </summary>
    Private Function saveText(data As String) As Boolean

        Dim writer As BinaryWriter = Nothing
        Dim fs As Stream = Nothing
        Dim result As Boolean = False

        Try

            Dim w_byte() As Byte

            ' Encodes with the code detected at load, so the file keeps its original encoding.
            Select Case code
                ' 文字コード変換＆判定
                ' バイナリデータの作成
                Case "SJIS"
                    w_byte = objNonCode.VbUnicode_To_SJIS(data)
                Case "JIS"
                    w_byte = objNonCode.VbUnicode_To_JIS(data)
                Case "EUC"
                    w_byte = objNonCode.VbUnicode_To_EUC(data)
                Case "UNICODE"
                    w_byte = objNonCode.VbUnicode_To_UNICODE(data, False)
                Case "UTF7"
                    w_byte = objNonCode.VbUnicode_To_UTF7(data)
                Case "UTF8"
                    ' BOM
                    Dim bom As Boolean = False
                    ' Keeps a UTF-8 byte order mark only if the original file began with one (EF
                    ' BB BF).
                    If byte_data(0) = &HEF And byte_data(1) = &HBB And byte_data(2) = &HBF Then
                        bom = True
                    End If

                    w_byte = objNonCode.VbUnicode_To_UTF8(data, bom)

                Case Else
                    w_byte = objNonCode.VbUnicode_To_SJIS(data)
            End Select

            ' ライターの作成とデータ保存
            fs = File.Open(file_path, FileMode.Create, FileAccess.Write)
            writer = New BinaryWriter(fs)
            writer.Write(w_byte)
            result = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)


        Finally
            If writer IsNot Nothing Then
                writer.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns the encoding name detected by the constructor, or Nothing if loading failed before
    ''' detection.
    ''' </summary>
    Public Function getCode() As String
        Return code
    End Function

    ''' <summary>
    ''' Clears the loaded data, after which grepString returns False.
    ''' </summary>
    Public Sub Dispose()
        objNonCode = Nothing
        code = Nothing
        byte_data = Nothing
        uni_text = Nothing
    End Sub

End Class
