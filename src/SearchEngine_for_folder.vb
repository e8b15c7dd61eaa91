' Walks a folder tree breadth-first and adds a row for each subfolder whose own name matches a
' search term. Each dequeued folder's subfolders are listed. A subfolder whose path holds an
' exclude entry is neither matched nor queued. Every other subfolder is matched by its last path
' segment and then queued whether it matched or not. expanded_folder_count limits listing to the
' start folder when includeSubFolders is off, and only folders below the start folder are ever
' matched.
Imports System.IO
Module SearchEngine_for_folder
    '   Search for folders.
    Public Sub FastFolderSearch(ByVal searchLocation As String, _
                                ByVal searchFilters As List(Of String), _
                                ByVal excludeFolders As List(Of String), _
                                ByVal includeSubFolders As Boolean, _
                                ByVal matchExactString As Boolean, _
                                ByVal Purpose_of_search As String)

        Dim expanded_folder_count As Integer = 0
        Dim shortFolderName As String
        Dim isMatch As Boolean = False
        Dim searchQueue As New Queue(Of String)
        Dim folders() As String = Nothing
        Dim key_name_withnosplit As String = Nothing

        ' Check if the search location is exist and filter contains array or string:
        If (My.Computer.FileSystem.DirectoryExists(searchLocation) = False) Or searchFilters.Count = 0 Then
            Return
        End If

        Dim folderArray() As String = searchLocation.Split(New Char() {IO.Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)

        shortFolderName = folderArray(folderArray.Length - 1)
        searchQueue.Enqueue(searchLocation)

        While searchQueue.Count > 0

            searchLocation = searchQueue.Dequeue()

            ' With includeSubFolders off, only the first dequeued folder, the start folder, is
            ' listed; folders queued from it are dequeued later and dropped, so only its direct
            ' children are matched.
            If includeSubFolders = True OrElse expanded_folder_count = 0 Then


                Try

                    ' The count rises before the listing, so a start folder that can't be listed
                    ' still uses up the single pass.
                    expanded_folder_count = expanded_folder_count + 1

                    folders = Directory.GetDirectories(searchLocation)

                    Dim i As Integer
                    For i = 0 To folders.Length - 1
                        isMatch = False
                        p_CurrentLocation = folders(i)
                        If StatusOfCancel Then
                            Return
                        End If

                        ' The last non-empty segment is the folder's own name, for example "Docs"
                        ' from C:\Users\Docs.
                        folderArray = folders(i).Split(New Char() {IO.Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)

                        shortFolderName = folderArray(folderArray.Length - 1)

                        For Each folder As String In excludeFolders
                            If String.IsNullOrEmpty(folder) Then
                                Continue For
                            ElseIf folder.Equals(" ") Then
                                Continue For
                            Else
                                ' Exclusion is a case-insensitive substring test on the full path;
                                ' an excluded folder skips matching and queueing alike.
                                If folders(i).ToLower.Contains(folder.ToLower) Then
                                    isMatch = True
                                    Exit For
                                End If
                            End If
                        Next


                        ' Excluded folders are counted as scanned too, since the count is raised
                        ' before the exclusion result is used.
                        scanned_counting = scanned_counting + 1

                        If Not isMatch Then
                            For Each find_what As String In searchFilters
                                key_name_withnosplit = LeftOf(find_what, "<split>")
                                find_what = RightOf(find_what, "<split>")
                                If String.IsNullOrEmpty(find_what) Then
                                    Continue For
                                ElseIf find_what.Equals(" ") Then
                                    Continue For
                                End If

                                If matchExactString Then
                                    ' Exact mode compares only the folder's own name, ignoring
                                    ' case, so "docs" matches C:\Users\Docs but not C:\Docs\Old.
                                    If shortFolderName.ToLower.Equals(find_what.ToLower) Then
                                        isMatch = True
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                Else
                                    If shortFolderName.ToLower.Contains(find_what.ToLower) Then
                                        isMatch = True
                                        Exit For
                                    End If
                                End If
                            Next

                            If isMatch Then

                                Dim selectExisted As Boolean = False
                                Dim selectList As New List(Of String)
                                selectList.Clear()
                                Try
                                    ' Paths already stored with Type 'Folder' are compared
                                    ' ignoring case; a failed query leaves the folder treated as
                                    ' new.
                                    selectList.AddRange(Filter_as_query(local_dataset, Table_Scan_Result_Table_name, "Type = 'Folder'", clm_sr_path))
                                    For Each item As String In selectList
                                        If (folders(i).ToLower = item.ToLower) Then
                                            selectExisted = True
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                                If Not (selectExisted) Then
                                    Dim newRow(2) As String
                                    ' Row columns are key name, the type "Folder" and the full
                                    ' path, the same order as the other searches.
                                    newRow(0) = key_name_withnosplit
                                    newRow(1) = "Folder"
                                    newRow(2) = folders(i)
                                    key_name_withnosplit = Nothing
                                    local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Add(newRow)
                                End If
                            End If


                            ' Every non-excluded subfolder is queued here, matched or not, so the
                            ' search reaches below folders whose names don't match.
                            searchQueue.Enqueue(folders(i))
                        End If

                    Next

                Catch ex As Exception
                End Try
            End If

        End While
    End Sub
End Module
