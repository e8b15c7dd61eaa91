Module Startup
    ''' <summary>
    ''' The tool's own folder, under %ProgramData%. It holds the Reports, the Quarantine and the
    ''' cleaning schedule, and the uninstall removes it.
    ''' </summary>
    Public Home_Directory As String = Environment.GetEnvironmentVariable("ProgramData") & "\Adware Removal Tool by DORMEVAN"
    ' Reports.vb appends file names to it, so it ends with a separator: the platform's own, since the
    ' Logs buttons quote it for Explorer and a "\" before the closing quote would escape it.
    Public Report_Directory_Path As String = Home_Directory & "\Reports" & IO.Path.DirectorySeparatorChar
    Public Backup_Directory_Path As String = Home_Directory & "\Quarantine"
    Public cleansched_file_fullname As String = Home_Directory & "\cleansched.txt"

    Public App_Version As String = Application.ProductVersion
    Public DB_Version As String = "nil"
    Public App_Version_on_server As String = Nothing

    Public date_n_time As String = Nothing
    Public Scan_Elapsed_time As String = Nothing
    Public Scan_Status As Boolean = False
    Public Repair_Status As Boolean = False
    Public Scan_result_found As Boolean = False
    Public Schedule_for_removal_found As Boolean = False
    Public Advanced_Search_Status As Boolean = False
    Public scanned_counting As Integer = 0

    Public IE_programfile_path As String = Nothing
    Public Firefox_programfile_path As String = Nothing
    Public chrome_programfile_path As String = Nothing

    ''' <summary>
    ''' Readies a scan: the Reports folder, the time stamp of its logs, the counter and the browser
    ''' folders.
    ''' </summary>
    Sub Main()
        make_dir_if_not_exist(Report_Directory_Path)
        date_n_time = Now.ToString("yyyy-MM-dd_HH-mm-ss")
        scanned_counting = 0

        Browsers.main()
        IE_programfile_path = Environment.GetEnvironmentVariable("ProgramFiles") & "\Internet Explorer\"
        If Brow_MF_exe_path <> Nothing Then Firefox_programfile_path = LeftOf(Brow_MF_exe_path, "firefox.exe")
        If Brow_GC_exe_path <> Nothing Then chrome_programfile_path = LeftOf(Brow_GC_exe_path, "chrome.exe")
    End Sub
End Module
