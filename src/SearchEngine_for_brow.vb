' Searches the text of files under a browser's data folder and records each file whose contents
' contain one of the search terms. The single input string is cut by the markers " <name> ", "
' <path> ", " <file_name> " and " <action> " into a browser name, a start folder and a wildcard
' pattern. The folders below that start folder are then walked breadth-first through a local
' queue. Each readable file that fits the pattern is read whole and matched against the terms.
' Unless it is already stored for this browser, it is added to the scan result table with the type
' "Browser: " followed by the browser name.
Imports System.IO
''' <summary>
''' The search engine used for browser
''' </summary>
Module SearchEngine_for_brow
    ' The search engine used for browser
    Public Sub main(ByVal Full_text_without_split As String, ByVal searchFilters As List(Of String), ByVal excludeFolders As List(Of String), ByVal includeSubFolders As Boolean, ByVal matchExactString As Boolean)
        Dim isMatch As Boolean = False
        Dim searchQueue As New Queue(Of String)
        Dim entries() As String = Nothing
        Dim key_name_withnosplit As String = Nothing

        ' The input reads in order: data name, " <name> ", browser name, " <path> ", start folder,
        ' " <file_name> ", file pattern, " <action> ", action value; each marker includes one
        ' space on both sides.
        Dim Data_name As String = LeftOf(Full_text_without_split, " <name> ")
        Dim Browser_Name As String = centerOf(Full_text_without_split, " <name> ", " <path> ")
        Dim Browser_Path As String = centerOf(Full_text_without_split, " <path> ", " <file_name> ")
        ' File_Pattern is the wildcard pattern passed to Directory.GetFiles, for example "*.json".
        Dim File_Pattern As String = centerOf(Full_text_without_split, " <file_name> ", " <action> ")
        Dim Action_Delete_Value As String = RightOf(Full_text_without_split, " <action> ")

        ' Check if that location is exist and url_file contains array or string:
        If (My.Computer.FileSystem.DirectoryExists(Browser_Path) = False) Or searchFilters.Count = 0 Then
            Return
        End If

        ' Check if the search location is to be excluded
        For Each folder As String In excludeFolders
            If String.IsNullOrEmpty(folder) Then
                Continue For
            ElseIf folder.Equals(" ") Then
                Continue For
            Else
                ' Exclusion is a case-insensitive substring test on the full path, so any exclude
                ' entry found anywhere in the browser folder's path stops the whole search.
                If Browser_Path.ToLower.Contains(folder.ToLower) Then
                    isMatch = True
                    Exit For
                End If
            End If
        Next

        ' An excluded browser folder is never queued, so the loop below finds an empty queue and
        ' no file is read.
        If isMatch Then
            GoTo DoneSearch
        Else
            searchQueue.Enqueue(Browser_Path)
        End If

        While searchQueue.Count > 0

            Browser_Path = searchQueue.Dequeue()

            Try

                ' A failed listing skips this folder's files, and a file that can't be read is
                ' skipped alone. The subfolders are still queued below.
                entries = Directory.GetFiles(Browser_Path, File_Pattern)

                Dim f As Integer
                For f = 0 To entries.Length - 1
                    isMatch = False
                    ' Cancel is checked before each file; returning leaves queued folders
                    ' unsearched, while rows already added stay.
                    If StatusOfCancel Then
                        Return
                    End If
                    p_CurrentLocation = entries(f)
                    Dim wholeText As String = Nothing
                    Try
                        ' Files that can't be read are skipped before scanned_counting is raised,
                        ' so the count covers only files whose text was read.
                        wholeText = File.ReadAllText(entries(f))
                    Catch ex As Exception
                        Continue For
                    End Try
                    scanned_counting = scanned_counting + 1
                    ' Test if wholeText contains the filters
                    For Each find_what As String In searchFilters
                        ' As in the file name search, the LeftOf part of the first matching entry
                        ' becomes the row's key name and the RightOf part is the term.
                        key_name_withnosplit = LeftOf(find_what, "<split>")
                        find_what = RightOf(find_what, "<split>")
                        If String.IsNullOrEmpty(find_what) Then
                            Continue For
                        ElseIf find_what.Equals(" ") Then
                            Continue For
                        End If
                        If matchExactString Then
                            ' Exact mode needs the whole file text to equal the term, ignoring
                            ' case; otherwise the term may appear anywhere in the text.
                            If wholeText.ToLower.Equals(find_what.ToLower) Then
                                isMatch = True
                                Exit For
                            Else
                                Continue For
                            End If
                        Else
                            If wholeText.ToLower.Contains(find_what.ToLower) Then
                                isMatch = True
                                Exit For
                            End If
                        End If
                    Next
                    If isMatch Then
                        Dim selectExisted As Boolean = False
                        Dim selectList As New List(Of String)
                        selectList.Clear()
                        ' Apostrophes in the browser name are doubled for the DataTable filter
                        ' expression, so a name A'B gives Type = 'Browser: A''B'.
                        Dim str_select As String = ("Type = 'Browser: " & Replace(Browser_Name, "'", "''") & "'")

                        Try
                            ' Only paths already stored for this same browser count as duplicates,
                            ' compared ignoring case; a failed query leaves the file treated as
                            ' new.
                            selectList.AddRange(Filter_as_query(local_dataset, Table_Scan_Result_Table_name, str_select, clm_sr_path))
                            For Each item As String In selectList
                                If (p_CurrentLocation.ToLower = item.ToLower) Then
                                    selectExisted = True
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                        If Not (selectExisted) Then
                            Dim newRow(2) As String
                            newRow(0) = key_name_withnosplit
                            ' Row columns are key name, type and full path, the same order used by
                            ' the file and folder searches.
                            newRow(1) = "Browser: " & Browser_Name
                            newRow(2) = p_CurrentLocation
                            local_dataset.Tables(Table_Scan_Result_Table_name).Rows.Add(newRow)
                            key_name_withnosplit = Nothing
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            If includeSubFolders Then
                Try
                    entries = Directory.GetDirectories(Browser_Path)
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
                                ' A subfolder whose path contains an exclude entry, ignoring case,
                                ' is never queued, so its whole subtree is skipped.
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
