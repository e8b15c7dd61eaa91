' Walks a folder tree breadth-first from searchLocation and adds a row to the scan result table
' for each file whose name matches one of the search terms. Folders wait in a local queue. Each
' dequeued folder has its files matched, and then, if includeSubFolders is set, its subfolders are
' queued unless an exclude entry appears in their path. Matching, de-duplication against rows
' already in local_dataset, progress in p_CurrentLocation and scanned_counting, and the
' StatusOfCancel check all happen per file, so a cancel keeps the rows added so far.
Imports System.IO
Module SearchEngine_for_file
    ''' <summary>
    ''' Search for files
    ''' </summary>
    ''' <param name="searchLocation"> Path to search in (e.g: C:\)</param>
    ''' <param name="searchFilters">Keywords to search</param>
    ''' <param name="excludeFolders">Paths of excluded folder</param>
    Public Sub FastFileSearch(ByVal searchLocation As String, _
                             ByVal searchFilters As List(Of String), _
                             ByVal excludeFolders As List(Of String), _
                             ByVal includeSubFolders As Boolean, _
                             ByVal matchExactString As Boolean, _
                             ByVal Purpose_of_search As String)

        Dim isMatch As Boolean = False
        Dim searchQueue As New Queue(Of String)
        Dim entries() As String = Nothing
        Dim key_name_withnosplit As String = Nothing

        ' Check if the search location is exist and filter contains array or string:
        If (My.Computer.FileSystem.DirectoryExists(searchLocation) = False) Or searchFilters.Count = 0 Then
            Return
        End If

        ' Check if the search location is to be excluded
        For Each folder As String In excludeFolders
            If String.IsNullOrEmpty(folder) Then
                Continue For
            ElseIf folder.Equals(" ") Then
                Continue For
            Else
                ' Exclusion is a case-insensitive substring test on the full path, so an entry
                ' "temp" also excludes a start folder such as C:\Temporary\Docs.
                If searchLocation.ToLower.Contains(folder.ToLower) Then
                    isMatch = True
                    Exit For
                End If
            End If
        Next

        ' An excluded start folder is never queued, so the loop below finds an empty queue and the
        ' method ends without adding rows.
        If isMatch Then
            GoTo DoneSearch
        Else
            searchQueue.Enqueue(searchLocation)
        End If

        While searchQueue.Count > 0

            searchLocation = searchQueue.Dequeue()

            Try

                ' A folder whose files can't be listed is skipped as a whole by the empty Catch
                ' below, but its subfolders are still queued afterwards.
                entries = Directory.GetFiles(searchLocation, "*")

                Dim f As Integer
                For f = 0 To entries.Length - 1
                    isMatch = False
                    ' Cancel is checked before each file; returning here leaves the rest of the
                    ' queue unsearched, while rows already added stay in the table.
                    If StatusOfCancel Then
                        Return
                    End If
                    p_CurrentLocation = entries(f)
                    Dim file_name As String = Path.GetFileName(p_CurrentLocation)
                    scanned_counting = scanned_counting + 1
                    ' The first term that matches wins, and key_name_withnosplit then holds the
                    ' key name taken from that term; empty and single-space terms are ignored.
                    For Each find_what As String In searchFilters
                        ' Each filter entry carries a key name and a term around the "<split>"
                        ' marker; the LeftOf part becomes the row's key name and the RightOf part
                        ' is what gets matched.
                        key_name_withnosplit = LeftOf(find_what, "<split>")
                        find_what = RightOf(find_what, "<split>")
                        If String.IsNullOrEmpty(find_what) Then
                            Continue For
                        ElseIf find_what.Equals(" ") Then
                            Continue For
                        End If
                        ' Exact mode compares the whole file name, ignoring case, so the term
                        ' "a.txt" matches "A.TXT" but not "a.txt.bak"; otherwise the term may
                        ' appear anywhere in the name.
                        If matchExactString Then
                            If file_name.ToLower.Equals(find_what.ToLower) Then
                                isMatch = True
                                Exit For
                            Else
                                Continue For
                            End If
                        Else
                            If file_name.ToLower.Contains(find_what.ToLower) Then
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
                            ' All paths already stored with Type 'File' are fetched again for
                            ' every match and compared ignoring case, so a file found twice is
                            ' added once; if the query fails the file counts as new.
                            selectList.AddRange(Filter_as_query(local_dataset, Table_Scan_Result_Table_name, "Type = 'File'", clm_sr_path))
                            For Each item As String In selectList
                                If (p_CurrentLocation.ToLower = item.ToLower) Then
                                    selectExisted = True
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                        ' skip adding if filename ends with an excluded name
                        Try
                            ' The exclude list is reused here against the end of the file name, so
                            ' an entry ".log" keeps every matching .log file out of the results.
                            For Each folder As String In excludeFolders
                                If String.IsNullOrEmpty(folder) Then
                                    Continue For
                                ElseIf folder.Equals(" ") Then
                                    Continue For
                                Else
                                    If file_name.ToLower.EndsWith(folder.ToLower) Then
                                        selectExisted = True
                                        Exit For
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                        If Not (selectExisted) Then
                            ' Rows hold three columns in order: key name, the type "File" and the
                            ' full path.
                            Dim newRow(2) As String
                            newRow(0) = key_name_withnosplit
                            newRow(1) = "File"
                            newRow(2) = p_CurrentLocation
                            key_name_withnosplit = Nothing
                            local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Add(newRow)

                        End If
                    End If
                Next

            Catch ex As Exception
            End Try

            If includeSubFolders Then
                Try
                    entries = Directory.GetDirectories(searchLocation)

                    Dim f As Integer
                    For f = 0 To entries.Length - 1
                        isMatch = False
                        If StatusOfCancel Then
                            Return
                        End If
                        For Each folder As String In excludeFolders
                            If String.IsNullOrEmpty(folder) Then
                                Continue For
                            ElseIf folder.Equals(" ") Then
                                Continue For
                            Else
                                ' A subfolder whose path contains an exclude entry is never
                                ' queued, which drops its whole subtree from the search.
                                If entries(f).ToLower.Contains(folder.ToLower) Then
                                    isMatch = True
                                    Exit For
                                End If
                            End If
                        Next
                        If Not isMatch Then
                            searchQueue.Enqueue(entries(f))
                        End If
                    Next

                Catch ex As Exception
                End Try
            End If
DoneSearch:
        End While

    End Sub
End Module
