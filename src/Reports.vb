''' <summary>
''' Writes plain-text scan and repair logs into the report directory. Each public Sub builds a
''' timestamped file name and writes a shared header (version, time, OS, account, definition
''' version, elapsed time, status) one line at a time through Write_text_to_a_file. It then appends
''' one line per row of a list view on Form1. Both Subs overwrite the shared Report_file_name field.
''' Header and rows sit in separate Try blocks, so a header failure still lets the rows be
''' attempted, while a failure partway through either block silently drops the remaining lines.
''' </summary>
Module Reports
    ''' <summary>
    ''' Holds the name of whichever log was created most recently, since both Create_ Subs assign
    ''' it.
    ''' </summary>
    Public Report_file_name As String = Nothing
    ''' <summary>
    ''' Read once, when the module is first used. The file name is appended with no separator, so
    ''' this path needs a trailing one for the log to land inside the directory.
    ''' </summary>
    Public Report_file_path As String = Startup.Report_Directory_Path
    Public Scan_logs_file_fullname As String = Nothing
    Public Repair_logs_file_fullname As String = Nothing

    Public Sub Create_Scan_Logs()
        Try
            ' Scan and repair logs from the same run share the date_n_time stamp and differ only
            ' by their prefix.
            Report_file_name = "Scan_Logs_" & Startup.date_n_time & ".txt"
            Scan_logs_file_fullname = Report_file_path & Report_file_name

            'Write Header
            Write_text_to_a_file("* * * * * * * * * * * * * * * * * * * * * * * * * * * * * * ", Scan_logs_file_fullname)
            Write_text_to_a_file("", Scan_logs_file_fullname)
            Write_text_to_a_file("Adware Removal Tool " & Startup.App_Version, Scan_logs_file_fullname)
            Write_text_to_a_file("Time: " & Startup.date_n_time, Scan_logs_file_fullname)
            Write_text_to_a_file("OS: " & OScheck.OS_version.ToString & " - " & OScheck.Bit_Artchitechture & " Bit", Scan_logs_file_fullname)
            Write_text_to_a_file("Account Name: " & Environment.UserName, Scan_logs_file_fullname)
            Write_text_to_a_file("Adware Definition: " & Startup.DB_Version, Scan_logs_file_fullname)
            ' Written as is, with no label.
            Write_text_to_a_file(Startup.Scan_Elapsed_time, Scan_logs_file_fullname)

            Dim status As String = Nothing
            ' The same cancel flag drives the status in both logs.
            If StatusOfCancel = True Then status = "Cancelled by User" Else status = "Automatic Done"

            Write_text_to_a_file("Scan Status:- " & status, Scan_logs_file_fullname)
            Write_text_to_a_file("", Scan_logs_file_fullname)
            Write_text_to_a_file("\\\\\\\\\\\\\\\\\\\\\\\ Scan Logs \\\\\\\\\\\\\\\\\\\\\\", Scan_logs_file_fullname)
            Write_text_to_a_file("", Scan_logs_file_fullname)


        Catch ex As Exception

        End Try

        Try

            ' Returns before the row loop, so a run with no findings logs a blank line and then
            ' "No results found".
            If Startup.Scan_result_found = False Then
                Write_text_to_a_file("", Scan_logs_file_fullname)
                Write_text_to_a_file("No results found", Scan_logs_file_fullname)
                Exit Sub
            End If

            For I As Integer = 0 To Form1.ListResults.Items.Count - 1
                ' Columns are written in the order 1, 0, 2, so a row with subitems A, B, C becomes
                ' "B Found : A : C".
                Dim To_Write As String = Form1.ListResults.Items(I).SubItems(1).Text & " Found : " & Form1.ListResults.Items(I).SubItems(0).Text & " : " & Form1.ListResults.Items(I).SubItems(2).Text
                Write_text_to_a_file(To_Write, Scan_logs_file_fullname)
            Next
        Catch ex As Exception

        End Try

    End Sub

    Public Sub Create_Repair_Logs()
        Try
            Report_file_name = "Repair_Logs_" & Startup.date_n_time & ".txt"
            Repair_logs_file_fullname = Report_file_path & Report_file_name

            'Write Header
            Write_text_to_a_file("* * * * * * * * * * * * * * * * * * * * * * * * * * * * * * ", Repair_logs_file_fullname)
            Write_text_to_a_file("", Repair_logs_file_fullname)
            Write_text_to_a_file("Adware Removal Tool " & Startup.App_Version, Repair_logs_file_fullname)
            Write_text_to_a_file("Time: " & Startup.date_n_time, Repair_logs_file_fullname)
            Write_text_to_a_file("OS: " & OScheck.OS_version.ToString & " - " & OScheck.Bit_Artchitechture & " Bit", Repair_logs_file_fullname)
            Write_text_to_a_file("Account Name: " & Environment.UserName, Repair_logs_file_fullname)
            Write_text_to_a_file("Adware Definition: " & Startup.DB_Version, Repair_logs_file_fullname)
            ' The repair log reuses the scan's elapsed time rather than timing the repair.
            Write_text_to_a_file(Startup.Scan_Elapsed_time, Repair_logs_file_fullname)

            Dim status As String = Nothing
            If StatusOfCancel = True Then status = "Cancelled by User" Else status = "Automatic Done"

            Write_text_to_a_file("Repair Status:- " & status, Repair_logs_file_fullname)
            Write_text_to_a_file("", Repair_logs_file_fullname)
            Write_text_to_a_file("\\\\\\\\\\\\\\\\\\\\\\\ Repair Logs \\\\\\\\\\\\\\\\\\\\\\", Repair_logs_file_fullname)
            Write_text_to_a_file("", Repair_logs_file_fullname)

        Catch ex As Exception

        End Try

        Try

            ' Unlike the scan log, emptiness is judged from the list's row count rather than a
            ' flag.
            If Form1.ListView_Cleaning_Report.Items.Count = 0 Then
                Write_text_to_a_file("", Repair_logs_file_fullname)
                Write_text_to_a_file("No results found", Repair_logs_file_fullname)
                Exit Sub
            End If

            For I As Integer = 0 To Form1.ListView_Cleaning_Report.Items.Count - 1
                ' A row P, Q, R gives "P ->> Q ->> R". The trailing vbCrLf adds a line break on
                ' top of whatever Write_text_to_a_file writes.
                Dim To_Write As String = Form1.ListView_Cleaning_Report.Items(I).SubItems(0).Text & " ->> " & Form1.ListView_Cleaning_Report.Items(I).SubItems(1).Text & " ->> " & Form1.ListView_Cleaning_Report.Items(I).SubItems(2).Text & vbCrLf
                Write_text_to_a_file(To_Write, Repair_logs_file_fullname)
            Next
        Catch ex As Exception

        End Try

    End Sub
End Module
