''' <summary>
''' Lists the subfolders of a folder whose name fits a pattern, for the repair to delete them.
''' </summary>
Module Find_Folders
    Public folderfoundfullpath As New List(Of String)

    ''' <summary>
    ''' Fills folderfoundfullpath afresh with the subfolders of searchLocation, parents before
    ''' their children. A name fits when it matches the wildcard searchPattern (e.g. "*"), or, with
    ''' matchExactString, when it equals searchPattern; case is ignored. Paths holding an exclusion
    ''' are left out together with what is below them.
    ''' </summary>
    Public Sub Find_Folder_Now(ByVal searchLocation As String, ByVal searchPattern As String, ByVal excludeFolders As List(Of String), ByVal includeSubFolders As Boolean, ByVal matchExactString As Boolean)
        folderfoundfullpath.Clear()
        Dim searchQueue As New Queue(Of String)
        searchQueue.Enqueue(searchLocation)

        While searchQueue.Count > 0
            searchLocation = searchQueue.Dequeue()
            Try
                For Each folder As String In IO.Directory.GetDirectories(searchLocation)
                    If Is_Excluded(folder, excludeFolders) Then Continue For
                    Dim folder_name As String = IO.Path.GetFileName(folder).ToLower
                    If folder_name = searchPattern.ToLower OrElse (Not matchExactString AndAlso folder_name Like searchPattern.ToLower) Then
                        folderfoundfullpath.Add(folder)
                    End If
                    If includeSubFolders Then searchQueue.Enqueue(folder)
                Next
            Catch ex As Exception
            End Try
        End While
    End Sub
End Module
