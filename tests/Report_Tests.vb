''' <summary>
''' Checks the scan and repair logs: each test fills a list of the main form, calls the log writer
''' and reads back the text file named from Report_Directory_Path, a prefix and date_n_time. The
''' constructor's Ready and Startup.Main set up the definitions and folders the logs draw on.
''' </summary>
Public Class Report_Tests
    Public Sub New()
        Sandbox.Ready()
        Startup.Main()
    End Sub

    ''' <summary>
    ''' The logs read the lists of the program's main window, the default instance of Form1.
    ''' </summary>
    Private ReadOnly Property Main_Form As Form1
        Get
            Return Global.Adware_Removal_Tool_by_DORMEVAN.My.MyProject.Forms.Form1
        End Get
    End Property

    <Fact>
    Public Sub The_scan_log_is_written_to_the_Reports_folder_under_the_time_of_the_scan()
        Main_Form.ListResults.Items.Clear()
        Main_Form.ListResults.Items.Add(New ListViewItem({"ZqDemoAdware", "File", "zqdemoadware_cache.dat"}))
        ' Shared flag, set only for this log and cleared at the end.
        Scan_result_found = True

        Create_Scan_Logs()

        Dim log_lines As String() = IO.File.ReadAllLines(Report_Directory_Path & "Scan_Logs_" & date_n_time & ".txt")
        Assert.Contains("File Found : ZqDemoAdware : zqdemoadware_cache.dat", log_lines)
        Assert.Contains("Adware Definition: 2026.12.15", log_lines)
        Assert.Contains("OS: Windows 10 Pro - x64 Bit", log_lines)
        Scan_result_found = False
    End Sub

    <Fact>
    Public Sub A_repair_log_without_rows_says_so()
        Main_Form.ListView_Cleaning_Report.Items.Clear()

        Create_Repair_Logs()

        Dim log_lines As String() = IO.File.ReadAllLines(Report_Directory_Path & "Repair_Logs_" & date_n_time & ".txt")
        Assert.Contains("Repair Status:- Automatic Done", log_lines)
        ' An empty report list leaves this as the log's last line.
        Assert.Equal("No results found", log_lines.Last)
    End Sub
End Class
