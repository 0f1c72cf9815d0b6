' Collects the paths of files under a folder whose names match a wildcard pattern, searching
' subfolders by default, and returns an empty collection after showing an error box if the search
' throws.
Imports System.Collections.ObjectModel

Module Common
    Function getFileCollection(path As String, file As String, Optional subdir As Boolean = True) As ReadOnlyCollection(Of String)
        Dim searchCollection As ReadOnlyCollection(Of String) = New ReadOnlyCollection(Of String)(New List(Of String))
        Try
            Dim searchOption As FileIO.SearchOption = FileIO.SearchOption.SearchTopLevelOnly
            If subdir = True Then
                searchOption = FileIO.SearchOption.SearchAllSubDirectories
            End If

            ' An empty pattern becomes "*" so that every file name matches.
            If file = "" Then file = "*"
            searchCollection = FileIO.FileSystem.FindInFiles(path, "", False, searchOption, file)
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
            searchCollection = New ReadOnlyCollection(Of String)(New List(Of String))
        Finally
            ' The result is assigned in Finally, so both the success path and the failure path
            ' return through this line.
            getFileCollection = searchCollection

        End Try

    End Function

End Module
