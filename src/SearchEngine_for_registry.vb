''' <summary>
''' The text helpers that split the marker layouts of the tool ("name&lt;split&gt;keyword",
''' "VARIABLE--&gt;&gt;path", "key &lt;RegKey:&gt; subkey", ...), and the registry search that
''' records matching keys, value names and string data in the scan results.
''' </summary>
Module SearchEngine_for_registry
    ''' <summary>
    ''' The text before the first marker, or the whole text when the marker is absent.
    ''' </summary>
    Public Function LeftOf(ByVal text As String, ByVal marker As String) As String
        Dim position As Integer = text.IndexOf(marker, StringComparison.Ordinal)
        If position < 0 Then Return text
        Return text.Substring(0, position)
    End Function

    ''' <summary>
    ''' The text after the first marker, or an empty text when the marker is absent.
    ''' </summary>
    Public Function RightOf(ByVal text As String, ByVal marker As String) As String
        Dim position As Integer = text.IndexOf(marker, StringComparison.Ordinal)
        If position < 0 Then Return String.Empty
        Return text.Substring(position + marker.Length)
    End Function

    ''' <summary>
    ''' The text between the first marker and the second one that follows it.
    ''' </summary>
    Public Function centerOf(ByVal text As String, ByVal first_marker As String, ByVal second_marker As String) As String
        Return LeftOf(RightOf(text, first_marker), second_marker)
    End Function

    ''' <summary>
    ''' Searches a registry key for the keywords ("name&lt;split&gt;keyword"), ignoring case. A
    ''' matching subkey is added as "Registry Key" with "key &lt;RegKey:&gt; subkey", a matching
    ''' value name as "Registry Value" with "key &lt;RegValue:&gt; name", and matching string data
    ''' as "Registry Data" with "key &lt;RegValue:&gt; name &lt;RegData:&gt; data". Only string
    ''' values are read. Keys whose path holds an exclusion are skipped, and a matching subkey is
    ''' not searched further, since its removal takes its whole tree.
    ''' </summary>
    Public Sub FastRegistrySearch(ByVal key As Microsoft.Win32.RegistryKey, _
                                  ByVal searchFilters As List(Of String), _
                                  ByVal excludeKeys As List(Of String), _
                                  ByVal searchKeys As Boolean, _
                                  ByVal searchValues As Boolean, _
                                  ByVal searchData As Boolean, _
                                  ByVal includeSubKeys As Boolean, _
                                  ByVal matchExactString As Boolean)
        If key Is Nothing OrElse searchFilters.Count = 0 Then Return
        Dim searchQueue As New Queue(Of Microsoft.Win32.RegistryKey)
        searchQueue.Enqueue(key)

        While searchQueue.Count > 0
            Dim current_key As Microsoft.Win32.RegistryKey = searchQueue.Dequeue()
            Dim key_path As String = current_key.ToString
            If StatusOfCancel Then Return
            If Is_Excluded(key_path, excludeKeys) Then Continue While
            p_CurrentLocation = key_path

            Try
                For Each subkeyName As String In current_key.GetSubKeyNames()
                    Dim name As String = Nothing
                    If searchKeys AndAlso Not Is_Excluded(key_path & "\" & subkeyName, excludeKeys) Then
                        scanned_counting = scanned_counting + 1
                        name = Find_Keyword(subkeyName, searchFilters, matchExactString)
                        If name IsNot Nothing Then Add_Scan_Result(name, "Registry Key", key_path & " <RegKey:> " & subkeyName)
                    End If
                    If includeSubKeys AndAlso name Is Nothing Then
                        Dim subkey As Microsoft.Win32.RegistryKey = current_key.OpenSubKey(subkeyName)
                        If subkey IsNot Nothing Then searchQueue.Enqueue(subkey)
                    End If
                Next

                For Each valueName As String In current_key.GetValueNames()
                    Dim kind As Microsoft.Win32.RegistryValueKind = current_key.GetValueKind(valueName)
                    If kind <> Microsoft.Win32.RegistryValueKind.String AndAlso kind <> Microsoft.Win32.RegistryValueKind.ExpandString Then Continue For
                    scanned_counting = scanned_counting + 1
                    Dim name As String = Nothing
                    If searchValues Then
                        name = Find_Keyword(valueName, searchFilters, matchExactString)
                        If name IsNot Nothing Then Add_Scan_Result(name, "Registry Value", key_path & " <RegValue:> " & valueName)
                    End If
                    Dim data As String = CType(current_key.GetValue(valueName), String)
                    If searchData AndAlso name Is Nothing AndAlso data <> Nothing Then
                        name = Find_Keyword(data, searchFilters, matchExactString)
                        If name IsNot Nothing Then Add_Scan_Result(name, "Registry Data", key_path & " <RegValue:> " & valueName & " <RegData:> " & data)
                    End If
                Next
            Catch ex As Exception
            End Try
        End While
    End Sub
End Module
