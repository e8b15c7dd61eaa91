''' <summary>
''' Lists the files of a folder that fit a pattern, for the repair to end their processes and
''' delete them.
''' </summary>
Module Find_Files
    ''' <summary>
    ''' File names with their extension, in the order of file_found_full_name.
    ''' </summary>
    Public file_found_file_name As New List(Of String)
    Public file_found_full_name As New List(Of String)

    ''' <summary>
    ''' Fills both lists afresh with the files of searchLocation that fit searchPattern (e.g.
    ''' "*.exe"), and of its subfolders when includeSubFolders is set. Paths holding an exclusion
    ''' are left out.
    ''' </summary>
    Public Sub main(ByVal searchLocation As String, ByVal searchPattern As String, ByVal excludeFolders As List(Of String), ByVal includeSubFolders As Boolean)
        file_found_file_name.Clear()
        file_found_full_name.Clear()
        Dim searchQueue As New Queue(Of String)
        searchQueue.Enqueue(searchLocation)

        While searchQueue.Count > 0
            searchLocation = searchQueue.Dequeue()
            Try
                For Each found_file As String In IO.Directory.GetFiles(searchLocation, searchPattern)
                    If Not Is_Excluded(found_file, excludeFolders) Then
                        file_found_file_name.Add(IO.Path.GetFileName(found_file))
                        file_found_full_name.Add(found_file)
                    End If
                Next
                If includeSubFolders Then
                    For Each folder As String In IO.Directory.GetDirectories(searchLocation)
                        If Not Is_Excluded(folder, excludeFolders) Then searchQueue.Enqueue(folder)
                    Next
                End If
            Catch ex As Exception
            End Try
        End While
    End Sub
End Module
