' Looks for registry keys whose names, value names or string data contain given search terms, and
' reports which term's key name matched. main runs CLSID_Search_Engine on every direct subkey of
' the given key. Each call searches data only, walks into subkeys, and uses
' Database.List_Name_exception_for_registry as the exclusions. Each hit is collected as the
' matched key name joined by "<split>" to the subkey's name. CLSID_Search_Engine is recursive: for
' one key it checks subkey names, value names and string data as its flags ask, then descends into
' subkeys, returning the key name of the first matching term or Nothing.
Imports Microsoft.Win32
Module Search_CLSID
    ''' <summary>Search for CLSID that contain specific strings</summary>
    ''' <param name="key">Registry Key needed to be searched.</param>
    ''' <param name="My_Key_Name">Name of Subkey, string searching for</param>
    ''' <param name="My_Value_Name">Name of Value, string searching for</param>
    ''' <param name="Keywords_list0">List of Key words</param>
    ''' <param name="Exact_Search">Match exact string.</param>
    ''' <param name="Add_Keywords">List of CLSID found by this search</param>
    ''' <param name="Display_String">Text on Header</param>
    Public Sub main(ByVal key As RegistryKey, _
                    ByVal My_Key_Name As String, _
                    ByVal My_Value_Name As String, _
                    ByVal Keywords_list0 As List(Of String), _
                    ByVal Exact_Search As Boolean, _
                    ByVal Add_Keywords As List(Of String), _
                    ByVal Display_String As String)
        ' The header text is set before the Nothing check, so it shows even when there is no key
        ' to search.
        p_Current_Status = Display_String
        If key Is Nothing Then
            Exit Sub
        Else
            Dim Temp_list As New List(Of String)

            ' Do recursive registry traversing here:
            Dim subkeyName As String
            ' Cancel stops this loop, but hits found before it are still added to Add_Keywords
            ' below.
            For Each subkeyName In key.GetSubKeyNames()
                If StatusOfCancel Then Exit For
                Dim Temp_Key As RegistryKey = Nothing
                Dim found_name As String = Nothing
                Try
                    ' A subkey that can't be opened is skipped by the empty Catch, as is one for
                    ' which OpenSubKey returns Nothing.
                    Temp_Key = key.OpenSubKey(subkeyName)
                Catch ex As Exception
                End Try
                If Not Temp_Key Is Nothing Then
                    ' Only data is searched here, with subkeys included: searchKeys and
                    ' searchValues are False, while searchData, includeSubKeys and rootkey are
                    ' True.
                    found_name = CLSID_Search_Engine(Temp_Key, My_Key_Name, My_Value_Name, Keywords_list0, Database.List_Name_exception_for_registry, False, False, True, True, Exact_Search, True)
                    ' Comparing a String with Nothing in VB treats Nothing as empty, so a hit
                    ' whose key name is empty is dropped just like no hit.
                    If found_name <> Nothing Then
                        ' Each hit is stored in the filter form: key name "Tool" found under
                        ' subkey "{1234}" gives "Tool<split>{1234}".
                        Temp_list.Add(found_name & "<split>" & subkeyName)
                    End If
                    ' Temp_Key is closed after each search; the recursion opens and disposes its
                    ' own deeper subkeys.
                    Temp_Key.Close()
                End If
            Next
            If Temp_list.Count = 0 Then
            Else
                Add_Keywords.AddRange(Temp_list)
            End If
        End If
    End Sub

    ' The search engine used for registry
    Public Function CLSID_Search_Engine(ByVal key As RegistryKey, _
                                   ByVal My_Key_Name As String, _
                                   ByVal My_Value_Name As String, _
                                   ByVal searchFilters As List(Of String), _
                                   ByVal excludeKeys As List(Of String), _
                                   ByVal searchKeys As Boolean, _
                                   ByVal searchValues As Boolean, _
                                   ByVal searchData As Boolean, _
                                   ByVal includeSubKeys As Boolean, _
                                   ByVal matchExactString As Boolean, _
                                   ByVal rootkey As Boolean) As String
        ' found_name stays Nothing unless a recursive call below returns a hit, so Nothing means
        ' no match in this key or any key searched beneath it.
        Dim found_name As String = Nothing
        If (key Is Nothing) Then
            Return Nothing
        End If

        Dim isMatch As Boolean = False
        Dim skipKeys As Boolean = False
        Dim Temp_location As String = String.Empty
        Dim data As String = String.Empty
        Dim key_name_withnosplit As String = Nothing

        ' The shared progress text shows the key being searched, with a trailing backslash.
        p_CurrentLocation = key.ToString() & "\"

        For Each item As String In excludeKeys
            If String.IsNullOrEmpty(item) Then
                Continue For
            ElseIf item.Equals(" ") Then
                Continue For
            Else
                ' Exclusion is a case-insensitive substring test on the key's full path. An
                ' excluded key gets no subkey-name, value-name or data matching below. The subkey
                ' walk at the end repeats this same test, so its subkeys are not entered either.
                If key.ToString.ToLower.Contains(item.ToLower) Then
                    skipKeys = True
                    Exit For
                End If
            End If
        Next

        If Not skipKeys Then

            If rootkey Then
                Dim key_own_name As String = key.ToString
                If key_own_name.Contains("\") Then
                    key_own_name = key_own_name.Substring(key_own_name.LastIndexOf("\") + 1)
                End If

                isMatch = False
                Temp_location = key.ToString
                For Each find_what As String In searchFilters
                    key_name_withnosplit = LeftOf(find_what, "<split>")
                    find_what = RightOf(find_what, "<split>")
                    If String.IsNullOrEmpty(find_what) Then
                        Continue For
                    ElseIf find_what.Equals(" ") Then
                        Continue For
                    End If
                    If matchExactString Then
                        If key_own_name.ToLower.Equals(find_what.ToLower) Then
                            isMatch = True
                            Exit For
                        Else
                            Continue For
                        End If
                    Else
                        If key_own_name.ToLower.Contains(find_what.ToLower) Then
                            isMatch = True
                            Exit For
                        End If
                    End If
                Next
            End If
        End If


        isMatch = False
        Temp_location = String.Empty
        Dim skipValues As Boolean = False

        ' Search Keys
        If searchKeys Then
            For Each subkeyName As String In key.GetSubKeyNames()
                If StatusOfCancel Then
                    Exit For
                End If
                Try
                    ' Cancel is checked twice: outside the Try it only ends this loop and lets the
                    ' value search run, inside it returns Nothing at once.
                    If StatusOfCancel Then
                        Return Nothing
                    End If
                    p_CurrentLocation = key.ToString() & "\" & subkeyName
                    If Not skipKeys Then
                        isMatch = False
                        Temp_location = key.ToString() & "\" & subkeyName
                        scanned_counting = scanned_counting + 1
                        For Each find_what As String In searchFilters
                            key_name_withnosplit = LeftOf(find_what, "<split>")
                            find_what = RightOf(find_what, "<split>")
                            If String.IsNullOrEmpty(find_what) Then
                                Continue For
                            ElseIf find_what.Equals(" ") Then
                                Continue For
                            End If
                            If matchExactString Then
                                If subkeyName.ToLower.Equals(find_what.ToLower) Then
                                    isMatch = True
                                    Exit For
                                Else
                                    Continue For
                                End If
                            Else
                                If subkeyName.ToLower.Contains(find_what.ToLower) Then
                                    isMatch = True
                                    Exit For
                                End If
                            End If
                        Next
                        ' A matching subkey name returns at once with that term's key name, so
                        ' later values and subkeys of this key are not examined.
                        If isMatch Then
                            Return key_name_withnosplit
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        ' Searc for values
        If searchValues Or searchData Then
            Dim makeSearch As Boolean = False

            For Each valueName As String In key.GetValueNames()
                If skipValues Then
                    Exit For
                End If
                ' Unless My_Value_Name is "<all>" in any case, only the value with that exact
                ' name, ignoring case, is examined.
                If Not (My_Value_Name.ToLower = "<all>") Then
                    If Not valueName.ToLower.Equals(My_Value_Name.ToLower) Then
                        Continue For
                    End If
                End If
                If StatusOfCancel Then
                    Exit For
                End If
                makeSearch = False
                ' Only String and ExpandString values are matched; binary, DWORD and other kinds
                ' leave makeSearch False and are passed over.
                Select Case key.GetValueKind(valueName)
                    Case RegistryValueKind.String
                        makeSearch = True
                    Case RegistryValueKind.ExpandString
                        makeSearch = True
                End Select

                Try
                    If StatusOfCancel Then
                        Return Nothing
                    End If
                    If Not skipKeys And makeSearch Then
                        isMatch = False
                        Temp_location = key.ToString() & "\"
                        If searchValues Then
                            ' The name test and the data test each raise scanned_counting, so one
                            ' value can be counted twice.
                            scanned_counting = scanned_counting + 1
                            For Each find_what As String In searchFilters
                                key_name_withnosplit = LeftOf(find_what, "<split>")
                                find_what = RightOf(find_what, "<split>")
                                If String.IsNullOrEmpty(find_what) Then
                                    Continue For
                                ElseIf find_what.Equals(" ") Then
                                    Continue For
                                End If
                                If matchExactString Then
                                    If valueName.ToLower.Equals(find_what.ToLower) Then
                                        isMatch = True
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                Else
                                    If valueName.ToLower.Contains(find_what.ToLower) Then
                                        isMatch = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If isMatch Then
                                Return key_name_withnosplit
                            End If
                        End If
                    End If
                    isMatch = False
                    If Not skipKeys And makeSearch Then
                        Try
                            ' Record the location where this value comes from:
                            Temp_location = key.ToString() & "\"
                            ' GetValue without options returns ExpandString data with environment
                            ' variables expanded, so terms are matched against the expanded text.
                            data = CType(key.GetValue(valueName), String)
                        Catch ex As Exception
                        End Try
                        If searchData And Not (data Is Nothing) Then
                            scanned_counting = scanned_counting + 1
                            For Each find_what As String In searchFilters
                                key_name_withnosplit = LeftOf(find_what, "<split>")
                                find_what = RightOf(find_what, "<split>")
                                If String.IsNullOrEmpty(find_what) Then
                                    Continue For
                                ElseIf find_what.Equals(" ") Then
                                    Continue For
                                End If
                                If matchExactString Then
                                    ' In exact mode, data holding backslashes is split into
                                    ' segments and any one may equal the term, so data
                                    ' C:\Apps\Tool\run.exe matches "run.exe" or "Tool" but not
                                    ' "Tool\run.exe".
                                    If data.Contains("\") Then
                                        Dim data_split_array() As String = Nothing
                                        data_split_array = data.Split("\"c)
                                        Dim Temp_data As String
                                        For Each Temp_data In data_split_array
                                            If Temp_data.ToLower.Equals(find_what.ToLower) Then
                                                isMatch = True
                                                Exit For
                                            End If
                                        Next
                                    ElseIf data.ToLower.Equals(find_what.ToLower) Then
                                        isMatch = True
                                        Exit For
                                    End If
                                    ' The inner Exit For only left the segment loop; this one
                                    ' leaves the term loop once a segment matched.
                                    If isMatch Then
                                        Exit For
                                    End If
                                Else
                                    If data.ToLower.Contains(find_what.ToLower) Then
                                        isMatch = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If isMatch Then
                                Return key_name_withnosplit
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        ' Search in sub keys of registry.
        skipKeys = False

        If includeSubKeys Then
            ' The exclusion test is run again on the same key path, so an excluded key is never
            ' descended.
            For Each item As String In excludeKeys
                If String.IsNullOrEmpty(item) Then
                    Continue For
                ElseIf item.Equals(" ") Then
                    Continue For
                Else
                    If key.ToString.ToLower.Contains(item.ToLower) Then
                        skipKeys = True
                        Exit For
                    End If
                End If
            Next

            If Not skipKeys Then
                For Each subkeyName As String In key.GetSubKeyNames()
                    ' Cancel here ends the walk, and the method then returns found_name, which is
                    ' still Nothing.
                    If StatusOfCancel Then Exit For
                    ' Unless My_Key_Name is "<all>", only subkeys with that exact name, ignoring
                    ' case, are entered, and this holds at every level. With "Sub", for example,
                    ' the walk follows only a chain of nested keys each named Sub.
                    If Not (My_Key_Name.ToLower = "<all>") Then
                        If Not subkeyName.ToLower.Equals(My_Key_Name.ToLower) Then
                            Continue For
                        End If
                    End If
                    Try
                        ' Using closes each subkey after its search; an open or search error is
                        ' swallowed and the next subkey is tried.
                        Using subkey As RegistryKey = key.OpenSubKey(subkeyName)
                            ' rootkey is False in the recursion, and the first non-Nothing result
                            ' is passed straight up, which ends the walk at every level.
                            found_name = CLSID_Search_Engine(subkey, My_Key_Name, My_Value_Name, searchFilters, excludeKeys, searchKeys, searchValues, searchData, includeSubKeys, matchExactString, False)
                            If found_name <> Nothing Then
                                Return found_name
                            End If
                        End Using
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If
        Return found_name
    End Function
End Module
