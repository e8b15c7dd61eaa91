#Region "IMPORTS"
Imports Microsoft.Win32
Imports System.Net
Imports System.Xml
#End Region

''' <summary>
''' Holds the scanner's shared state: the in-memory DataSet of definitions and the many public lists
''' that scanning code reads. It fills them in three stages. Create_Local_Database builds empty
''' tables. Start_connection downloads an XML feed that FetchKeywordsfromXML parses into rows.
''' Set_Arrays then turns those rows into name lists, resolved folder paths and opened registry
''' keys.
''' </summary>
Module Database

#Region "All Variables"

#Region "Variables for temporary Status"
    Public Close_form1_immidiately As Boolean = False
    ''' <summary>
    ''' Each stage that finishes without an exception adds one: Create_Local_Database,
    ''' FetchKeywordsfromXML, Start_connection and Set_Arrays. A run in which all four succeed
    ''' therefore raises it by four.
    ''' </summary>
    Public Update_Status_Count As Integer = 0
    ''' <summary>
    ''' Shared DataSet that every stage reads or writes. Its tables and columns are created by
    ''' Create_Local_Database, and the download fills them. The Filter_* functions read it directly
    ''' even when another DataSet is passed in.
    ''' </summary>
    Public local_dataset As New DataSet
    Public Upate_Status As String = Nothing
#End Region

#Region "Variables for Tables name in database"
    ''' <summary>
    ''' These values do two jobs: they are the DataTable names in local_dataset and the parent
    ''' element names that FetchKeywordsfromXML matches in the downloaded XML. Changing one changes
    ''' both.
    ''' </summary>
    Public Table_virus_table_name As String = "adw_definition"
    ''' <summary>
    ''' No DataTable is created under this name. It is only compared with XML parent element names,
    ''' to pick out the version item.
    ''' </summary>
    Public Table_db_version_table_name As String = "adw_dbversion"
    Public Table_default_registry_table_name As String = "adw_default_registry"
    Public Table_path_table_name As String = "adw_location"
    Public Table_exception_table_name As String = "adw_exception"
    Public Table_Browsers_table_name As String = "adw_browser"
    Public Table_Scan_Result_Table_name As String = "adw_scanresult"
    Public Table_checked_list_table_name As String = "adw_checked_list"
    Public Table_Repair_Result_table_name As String = "adw_repair_result_list"

#End Region

#Region "Variables for Columns name in Table Definitions"
    ''' <summary>
    ''' Each name is used as a DataColumn name and as an XML child element name. The order in which
    ''' Create_Local_Database adds these columns must match the positional array that
    ''' FetchKeywordsfromXML passes to Rows.Add.
    ''' </summary>
    Public Column_vt_uid As String = "uid"
    Public Column_vt_adware_name As String = "adware_name"
    Public Column_vt_type1 As String = "type1"
    Public Column_vt_folder_name As String = "pro_folder_name"
    Public Column_vt_folder_mode As String = "pro_folder_mode"
    Public Column_vt_file_name As String = "pro_file_name"
    Public Column_vt_file_mode As String = "pro_file_mode"
    Public Column_vt_GUID_name As String = "guid_name"
    Public Column_vt_url As String = "url"
    Public Column_vt_extension As String = "extension"
    Public Column_vt_task As String = "task"
    Public Column_vt_startup As String = "startup"
    Public Column_vt_uninstall As String = "uninstall"
    Public Column_vt_services As String = "service"
    Public Column_vt_junk_name As String = "junk_name"
    Public Column_vt_system32_name As String = "system32_name"
    Public Column_vt_system32_mode As String = "system32_mode"
    Public Column_vt_direct_file_finder As String = "direct_file_finder"
    Public Column_vt_direct_folder_finder As String = "direct_folder_finder"
    Public Column_vt_direct_regkey_finder As String = "direct_regkey_finder"
    Public Column_vt_publisher_name As String = "publisher_name"
#End Region

#Region "Variables for Columns name in Table Path / Location"
    ''' <summary>
    ''' Cells in these columns hold a prefix and a remainder joined by "--&gt;&gt;".
    ''' Filter_for_Folder_Path reads the prefix as an environment variable name.
    ''' Filter_for_Registry_Path reads it as a hive name.
    ''' </summary>
    Public Column_pt_uid As String = "uid"
    Public Column_pt_program_path As String = "program_path"
    Public Column_pt_users_path As String = "users_path"
    Public Column_pt_registry_GUID_path As String = "registry_path"
    Public Column_pt_uninstall_path As String = "uninstall_path"
    Public Column_pt_extension_path As String = "extension_path"
    Public Column_pt_shortcut_path As String = "shortcut_path"
    Public Column_pt_startup_path As String = "startup_path"
    Public Column_pt_services_path As String = "services_path"
    Public Column_pt_junk_path As String = "junk_path"
    Public Column_pt_system32_path As String = "system32_path"
    Public Column_pt_homepage_path As String = "homepage_path"
    Public Column_pt_registry_value_path As String = "registry_value_path"
#End Region

#Region "Variables for Columns name in Table Exception"
    ''' <summary>
    ''' Filter_as_query returns the values of these columns as plain strings, without the adware
    ''' name prefix that the definition lists carry.
    ''' </summary>
    Public Column_et_uid As String = "uid"
    Public Column_et_exception_for_folder As String = "exception_name_for_system"
    Public Column_et_exception_for_registry As String = "exception_name_for_registry"
    Public Column_et_exception_for_process As String = "exception_name_for_process"
#End Region

#Region "Variables for Columns name in Table Browser"
    ''' <summary>
    ''' Filter_as_query_for_browser reads this table by position (0 to 4), so these columns must
    ''' keep this order.
    ''' </summary>
    Public Column_bw_uid As String = "uid"
    Public Column_bw_browser_name As String = "browser_name"
    Public Column_bw_browser_path As String = "browser_path"
    Public Column_bw_browser_file_name As String = "browser_file_name"
    Public Column_bw_browser_file_action As String = "browser_file_action"
#End Region

#Region "Variables for Columns name in Table Default registry"
    ''' <summary>
    ''' The download never adds rows to this table. Items of this kind are flattened into strings in
    ''' List_Name_default_registry instead.
    ''' </summary>
    Public Column_dr_uid As String = "uid"
    Public Column_dr_reg_key_path As String = "reg_key_path"
    Public Column_dr_reg_value As String = "reg_value"
    Public Column_dr_reg_data As String = "reg_data"
    Public Column_dr_reg_type As String = "reg_type"
#End Region

#Region "Variables for Table Scan result"
    ''' <summary>
    ''' Scan result, checked list and repair result tables share this three-column shape. Nothing in
    ''' this module fills them with rows.
    ''' </summary>
    Public clm_sr_name As String = "Name"
    Public clm_sr_type As String = "Type"
    Public clm_sr_path As String = "Path"
#End Region

#Region "Variables for Table Checked list"
    Public clm_cl_name As String = "Name"
    Public clm_cl_type As String = "Type"
    Public clm_cl_path As String = "Path"
#End Region

#Region "Variables for Repair Result"
    ''' <summary>
    ''' The repair table's first column is named "Action", not "Name" as in the other two result
    ''' tables.
    ''' </summary>
    Public clm_rr_name As String = "Action"
    Public clm_rr_type As String = "Type"
    Public clm_rr_path As String = "Path"
#End Region

#Region "Variables for Array of Adware name"
    ''' <summary>
    ''' Definition-derived lists hold entries of the form "adware_name&lt;split&gt;value" built by
    ''' Filter_as_query_with_name. The unsuffixed list has every non-empty value; the 0 and 1
    ''' variants hold only rows whose mode column equals "0" or "1".
    ''' </summary>
    Public List_Name_Folder As List(Of String) = New List(Of String)
    Public List_Name_Folder0 As List(Of String) = New List(Of String)
    Public List_Name_Folder1 As List(Of String) = New List(Of String)
    Public List_Name_file As List(Of String) = New List(Of String)
    Public List_Name_file0 As List(Of String) = New List(Of String)
    Public List_Name_file1 As List(Of String) = New List(Of String)
    Public List_Name_GUID_name As List(Of String) = New List(Of String)
    Public List_Name_url As List(Of String) = New List(Of String)
    Public List_Name_Extension As List(Of String) = New List(Of String)
    Public List_Name_task As List(Of String) = New List(Of String)
    Public List_Name_startup As List(Of String) = New List(Of String)
    Public List_Name_uninstall As List(Of String) = New List(Of String)
    Public List_Name_service As List(Of String) = New List(Of String)
    Public List_Name_junk_name As List(Of String) = New List(Of String)
    Public List_Name_system32_name0 As List(Of String) = New List(Of String)
    Public List_Name_system32_name1 As List(Of String) = New List(Of String)
    Public List_Name_direct_file_finder As List(Of String) = New List(Of String)
    Public List_Name_direct_folder_finder As List(Of String) = New List(Of String)
    Public List_Name_direct_regkey_finder As List(Of String) = New List(Of String)
    Public List_Name_publisher_name As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Plain exception values, one per non-empty cell, with no adware name prefix.
    ''' </summary>
    Public List_Name_exception_for_system As List(Of String) = New List(Of String)
    Public List_Name_exception_for_registry As List(Of String) = New List(Of String)
    Public List_Name_exception_for_process As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Formatted strings "uid &lt;name&gt; n &lt;path&gt; p &lt;file_name&gt; f &lt;action&gt; a",
    ''' one per browser row whose folder exists on this machine.
    ''' </summary>
    Public List_Name_browser_path As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Formatted strings "uid &lt;path&gt; key &lt;reg_value&gt; v &lt;reg_data&gt; d
    ''' &lt;reg_type&gt; t", one per default-registry XML item.
    ''' </summary>
    Public List_Name_default_registry As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Built from the same two lists as List_Name_Common_for_files, so both end up with the same
    ''' contents.
    ''' </summary>
    Public List_Name_file0_plus_url As List(Of String) = New List(Of String)
    Public List_Name_folder0_plus_url As List(Of String) = New List(Of String)
#End Region

#Region "Variables for Array of Adware location"
    ''' <summary>
    ''' Folder lists hold absolute paths that existed when Set_Arrays ran; entries whose environment
    ''' variable is unset or whose folder is absent are dropped.
    ''' </summary>
    Public List_Path_Program_Folder As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Registry lists hold RegistryKey objects opened writable by Filter_for_Registry_Path. They
    ''' stay open for whoever reads the list.
    ''' </summary>
    Public List_Path_Program_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_user_Folder As List(Of String) = New List(Of String)
    Public List_Path_user_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Registry_GUID_Path As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_uninstall_Folder As List(Of String) = New List(Of String)
    Public List_Path_uninstall_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Extension_Folder As List(Of String) = New List(Of String)
    Public List_Path_Extension_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Shortcut_Folder As List(Of String) = New List(Of String)
    Public List_Path_Shortcut_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Startup_Folder As List(Of String) = New List(Of String)
    Public List_Path_Startup_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Service_Folder As List(Of String) = New List(Of String)
    Public List_Path_Service_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Junk_Folder As List(Of String) = New List(Of String)
    Public List_Path_system32_path As List(Of String) = New List(Of String)
    Public List_Path_Homepage_Registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_Registry_value_path As List(Of RegistryKey) = New List(Of RegistryKey)
#End Region

#Region "Variables for Common Names and Paths"
    ''' <summary>
    ''' Union lists built in Set_Arrays by concatenation. Duplicates across the source lists are
    ''' kept.
    ''' </summary>
    Public List_Name_Common_for_folders As List(Of String) = New List(Of String)
    Public List_Name_Common_for_files As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Union of the definition lists apart from junk, system32 and the three direct finder lists.
    ''' </summary>
    Public List_Name_all As List(Of String) = New List(Of String)
    Public List_Name_all0 As List(Of String) = New List(Of String)
    Public List_Name_All1 As List(Of String) = New List(Of String)
    Public List_Path_allpath_for_registry As List(Of RegistryKey) = New List(Of RegistryKey)
    Public List_Path_allpath_for_folder As List(Of String) = New List(Of String)
#End Region

#End Region


    ''' <summary>
    ''' The stages must run in this order. Rows can only be added once the tables and columns exist,
    ''' and Set_Arrays reads those rows. Each stage also checks StatusOfCancel on its own and
    ''' returns early.
    ''' </summary>
    Public Sub Main()
        ' Also calls create_rows at its end, which does nothing.
        Create_Local_Database()
        Start_connection()
        Set_Arrays()

        ' Set_Arrays is the last call, so this check has nothing left to skip.
        If StatusOfCancel Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clearing the tables first lets this run again without a duplicate-table exception.
    ''' Columns.Add(name) creates String columns. Any exception leaves Status False, so the counter
    ''' is not raised, but execution still continues to create_rows.
    ''' </summary>
    Public Sub Create_Local_Database()
        Dim Status As Boolean = True
        Try
            ' Removes every table, including any rows from a previous download.
            local_dataset.Tables.Clear()
            local_dataset.Tables.Add(Table_virus_table_name)
            local_dataset.Tables.Add(Table_path_table_name)
            local_dataset.Tables.Add(Table_exception_table_name)
            local_dataset.Tables.Add(Table_Browsers_table_name)
            local_dataset.Tables.Add(Table_default_registry_table_name)
            local_dataset.Tables.Add(Table_Scan_Result_Table_name)
            local_dataset.Tables.Add(Table_checked_list_table_name)
            local_dataset.Tables.Add(Table_Repair_Result_table_name)

            ' Column order here defines the positional layout that FetchKeywordsfromXML's Rows.Add
            ' arrays and Filter_as_query_for_browser's Item(index) reads depend on.
            ' Filter_as_query_with_name also relies on adware_name being at index 1.
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_uid)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_adware_name)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_type1)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_folder_name)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_folder_mode)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_file_name)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_file_mode)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_GUID_name)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_url)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_extension)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_task)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_startup)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_uninstall)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_services)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_junk_name)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_system32_name)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_system32_mode)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_direct_file_finder)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_direct_folder_finder)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_direct_regkey_finder)
            local_dataset.Tables(Table_virus_table_name).Columns.Add(Column_vt_publisher_name)

            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_uid)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_program_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_users_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_registry_GUID_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_uninstall_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_extension_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_shortcut_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_startup_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_services_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_junk_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_system32_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_homepage_path)
            local_dataset.Tables(Table_path_table_name).Columns.Add(Column_pt_registry_value_path)

            local_dataset.Tables(Table_exception_table_name).Columns.Add(Column_et_uid)
            local_dataset.Tables(Table_exception_table_name).Columns.Add(Column_et_exception_for_folder)
            local_dataset.Tables(Table_exception_table_name).Columns.Add(Column_et_exception_for_registry)
            local_dataset.Tables(Table_exception_table_name).Columns.Add(Column_et_exception_for_process)

            local_dataset.Tables(Table_Scan_Result_Table_name).Columns.Add(clm_sr_name)
            local_dataset.Tables(Table_Scan_Result_Table_name).Columns.Add(clm_sr_type)
            local_dataset.Tables(Table_Scan_Result_Table_name).Columns.Add(clm_sr_path)

            local_dataset.Tables(Table_checked_list_table_name).Columns.Add(clm_cl_name)
            local_dataset.Tables(Table_checked_list_table_name).Columns.Add(clm_cl_type)
            local_dataset.Tables(Table_checked_list_table_name).Columns.Add(clm_cl_path)

            local_dataset.Tables(Table_Repair_Result_table_name).Columns.Add(clm_rr_name)
            local_dataset.Tables(Table_Repair_Result_table_name).Columns.Add(clm_rr_type)
            local_dataset.Tables(Table_Repair_Result_table_name).Columns.Add(clm_rr_path)
            local_dataset.Tables(Table_Browsers_table_name).Columns.Add(Column_bw_uid)
            local_dataset.Tables(Table_Browsers_table_name).Columns.Add(Column_bw_browser_name)
            local_dataset.Tables(Table_Browsers_table_name).Columns.Add(Column_bw_browser_path)
            local_dataset.Tables(Table_Browsers_table_name).Columns.Add(Column_bw_browser_file_name)
            local_dataset.Tables(Table_Browsers_table_name).Columns.Add(Column_bw_browser_file_action)

            local_dataset.Tables(Table_default_registry_table_name).Columns.Add(Column_dr_uid)
            local_dataset.Tables(Table_default_registry_table_name).Columns.Add(Column_dr_reg_key_path)
            local_dataset.Tables(Table_default_registry_table_name).Columns.Add(Column_dr_reg_value)
            local_dataset.Tables(Table_default_registry_table_name).Columns.Add(Column_dr_reg_data)
            local_dataset.Tables(Table_default_registry_table_name).Columns.Add(Column_dr_reg_type)
        Catch ex As Exception
            ' A failure part way through leaves only some tables or columns created. Later
            ' Rows.Add calls against a table with fewer columns than the array would then throw.
            Status = False
        End Try
        If Status Then
            Update_Status_Count += 1
        End If
        ' Returns before create_rows when a cancel is already pending.
        If StatusOfCancel Then
            Exit Sub
        End If

        'Also Create Rows.
        create_rows()
    End Sub

    ''' <summary>
    ''' Opens the definition feed, streams the response to FetchKeywordsfromXML and sets progress to
    ''' 10 and then 20. Any exception closes the response and shows the retry prompt. On Retry that
    ''' prompt calls this method again, so a retried run nests inside the failed one, and only the
    ''' nested call raises the counter.
    ''' </summary>
    Public Sub Start_connection()

        Scan_Status = True
        Dim HttpReq As HttpWebRequest = Nothing
        Dim HttpResp As HttpWebResponse = Nothing
        Dim Status As Boolean = True
        ' Lets a cancel requested before the download skip the network request entirely.
        If StatusOfCancel Then
            Exit Sub
        End If
        P_Progressbar_Value = 10

        Try
            'Download database from internet
            p_CurrentLocation = "Connecting to server"
            HttpReq = HttpWebRequest.Create("http://app.updates.example/up_req")
            HttpReq.Referer = "YOUR_REFERER_TOKEN"
            If StatusOfCancel Then
                Exit Sub
            End If
            ' Blocks until the server answers. Network or HTTP errors throw here and land in the
            ' Catch.
            HttpResp = HttpReq.GetResponse
            ' The response is already open at this point, so it is closed before returning.
            If StatusOfCancel Then
                HttpResp.Close()
                Exit Sub
            End If
            p_CurrentLocation = "Downloading Adware Definition"
            ' Parsing reads from the live response stream, so the response must stay open until
            ' this returns. A parse error is rethrown by FetchKeywordsfromXML and handled by the
            ' Catch below.
            FetchKeywordsfromXML(HttpResp)
            P_Progressbar_Value = 20
        Catch ex As Exception
            ' HttpResp is still Nothing if GetResponse itself threw, hence the check.
            If HttpResp IsNot Nothing Then
                HttpResp.Close()
            End If
            p_CurrentLocation = "Failed to update adware definition"
            ' Retry re-enters Start_connection from inside this Catch. Each further failure adds
            ' another nested call and another dialog.
            Ask_to_try_again()
            Status = False
        End Try

        ' Status is False whenever the Catch ran, even if a nested retry then succeeded. That
        ' nested call raises the counter itself.
        If Status Then
            Update_Status_Count += 1
        End If


        ' Covers the normal path, where the Try completed without closing the response.
        If HttpResp IsNot Nothing Then
            HttpResp.Close()
        End If

        If StatusOfCancel Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Modal Retry/Cancel prompt shown after a failed download. Retry restarts the whole download.
    ''' </summary>
    Private Sub Ask_to_try_again()

        Dim result As MsgBoxResult = MsgBox("Couldn't found server connectivity to update the Adware definition - Please click on 'Retry' button to try again or click on 'Cancel' button to close", MsgBoxStyle.RetryCancel)
        ' A fresh download appends rows to the same tables, because nothing here clears them
        ' first.
        If result = MsgBoxResult.Retry Then
            Start_connection()
        Else
            ' Cancel sets the shared flags. Start_connection's callers, and Set_Arrays at its top,
            ' check StatusOfCancel and stop.
            Scan_Status = False
            StatusOfCancel = True
            If StatusOfCancel Then
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each list is filled with AddRange and nothing here clears the lists first, so a second call
    ''' appends to what is already there. The whole body shares one Try. The first exception stops
    ''' all later lists from being filled, leaves Status False and so skips the counter increment.
    ''' </summary>
    Public Sub Set_Arrays()

        ' Returns before any list is built when the user cancelled at the download prompt.
        If StatusOfCancel Then
            Exit Sub
        End If

        Dim Status As Boolean = True
        Try

            '!~!~!~!~Bellow Line generates the Table of files names which are being used for finding adware name using their files in InspectFiles method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the file names from table of virus definition
            List_Name_file1.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "pro_file_mode = '1'", Column_vt_file_name))
            ' Each call sets the table's DefaultView.RowFilter, which stays until the next call
            ' replaces it. For example, a row with adware_name "A", pro_file_name "x.dll" and
            ' pro_file_mode "0" gives "A<split>x.dll" here and in List_Name_file, but not in
            ' List_Name_file1.
            List_Name_file0.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "pro_file_mode = '0'", Column_vt_file_name))
            ' An empty filter string clears the previous call's filter, so every row is
            ' considered. Rows whose file name cell is empty are still skipped.
            List_Name_file.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_file_name))


            '!~!~!~!~Bellow Line generates the Table of Folder names which are being used for finding adware name using their Folders in InspectFolders method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the Folder names from table of virus definition

            List_Name_Folder1.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "pro_folder_mode = '1'", Column_vt_folder_name))
            ' Rows whose folder mode is neither "0" nor "1" reach only the unfiltered
            ' List_Name_Folder below.
            List_Name_Folder0.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "pro_folder_mode = '0'", Column_vt_folder_name))
            List_Name_Folder.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_folder_name))

            '!~!~!~!~Bellow Line generates the Table of GUID_names which are being used for finding adware name using their GUID_names in GUID_Identity method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the GUID_names names from table of virus definition
            List_Name_GUID_name.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_GUID_name))

            '!~!~!~!~Bellow Line generates the Table of url which are being used for finding adware name using their urls in GUID_Identity method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the urls from table of virus definition
            List_Name_url.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_url))

            '!~!~!~!~Bellow Line generates the Table of extension which are being used for finding adware name using their extensions in GUID_Identity method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the extensions from table of virus definition
            List_Name_Extension.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_extension))

            '!~!~!~!~Bellow Line generates the Table of task which are being used for finding adware name using their tasks in identify_Tasks method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the tasks from table of virus definition
            List_Name_task.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_task))


            '!~!~!~!~Bellow Line generates the Table of startups which are being used for finding adware name using their startups in Startup_Scanner method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the startups from table of virus definition
            List_Name_startup.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_startup))

            '!~!~!~!~Bellow Line generates the Table of uninstalls which are being used for finding adware name using their uninstalls in Uninstall_Identity method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the uninstalls from table of virus definition
            List_Name_uninstall.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_uninstall))


            '!~!~!~!~Bellow Line generates the Table of Service's which are being used for finding adware name using their files in Services_identity method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the Service names from table of virus definition
            List_Name_service.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_services))

            '!~!~!~!~Bellow Line generates the Table of junk file names which are being used for finding adware name using their files in identify_junk method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the file names from table of virus definition
            List_Name_junk_name.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_junk_name))

            '!~!~!~!~Bellow Line generates the Table of System32 file names which are being used for finding adware name using their files in Identify_SystemFolder method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the file names from table of virus definition
            List_Name_system32_name1.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "system32_mode = '1'", Column_vt_system32_name))
            ' There is no unfiltered system32 list, so system32 names with any other mode value
            ' are not collected anywhere.
            List_Name_system32_name0.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "system32_mode = '0'", Column_vt_system32_name))

            '!~!~!~!~Bellow Line generates the Table of File finder names which are being used for finding adware name using their files in direct_file_finder method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the file names from table of virus definition
            List_Name_direct_file_finder.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_direct_file_finder))

            '!~!~!~!~Bellow Line generates the Table of Folder finder names which are being used for finding adware name using their Folder in direct_folder_finder method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the Folder names from table of virus definition
            List_Name_direct_folder_finder.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_direct_folder_finder))

            '!~!~!~!~Bellow Line generates the Table of Registry finder names which are being used for finding adware name using their files in direct_regkey_finder method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the Registry names from table of virus definition
            List_Name_direct_regkey_finder.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_direct_regkey_finder))

            '!~!~!~!~Bellow Line generates the Table of publisher names which are being used/set for finding adware name using program files in publisher method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the Folder names from table of virus definition
            List_Name_publisher_name.AddRange(Filter_as_query_with_name(local_dataset, Table_virus_table_name, "", Column_vt_publisher_name))

            '!~!~!~!~Bellow Line generates the Table of exception names which are not to be fixed but ignored by the application
            'Then at bellow selects all the exception names from table of exceptions
            List_Name_exception_for_system.AddRange(Filter_as_query(local_dataset, Table_exception_table_name, "", Column_et_exception_for_folder))
            ' These use Filter_as_query, so entries are bare values without the "<split>" adware
            ' name prefix.
            List_Name_exception_for_registry.AddRange(Filter_as_query(local_dataset, Table_exception_table_name, "", Column_et_exception_for_registry))
            List_Name_exception_for_process.AddRange(Filter_as_query(local_dataset, Table_exception_table_name, "", Column_et_exception_for_process))

            '!~!~!~!~Bellow Line generates the Table of Program folders which are being used for checking the file path in InspectFolders method(functions.vb)!~!~!~!~!
            'Then at bellow selects all the folders from table of Path
            List_Path_Program_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_program_path))
            ' Each folder list is built from the path table rows directly, not through
            ' DefaultView, so the RowFilter left by earlier calls does not affect it.
            List_Path_user_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_users_path))
            List_Path_Extension_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_extension_path))
            List_Path_uninstall_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_uninstall_path))
            List_Path_Shortcut_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_shortcut_path))
            List_Path_Startup_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_startup_path))
            List_Path_Service_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_services_path))
            List_Path_Junk_Folder.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_junk_path))
            List_Path_system32_path.AddRange(Filter_for_Folder_Path(local_dataset, Table_path_table_name, Column_pt_system32_path))


            '!~!~!~!~Bellow Line generates the Table of Registry Key which are being used for finding key path and value names in uninstall_Identify function(functions.vb)!~!~!~!~!
            'Then at bellow selects all the Registry Key from table of Path
            List_Path_Program_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_program_path))
            ' The same path columns are read a second time and interpreted as hive-plus-subkey
            ' strings. A cell written for one interpretation usually fails the other and is
            ' silently dropped there.
            List_Path_user_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_users_path))
            List_Path_Registry_GUID_Path.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_registry_GUID_path))
            List_Path_uninstall_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_uninstall_path))
            List_Path_Extension_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_extension_path))
            List_Path_Shortcut_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_shortcut_path))
            List_Path_Startup_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_startup_path))
            List_Path_Service_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_services_path))
            List_Path_Homepage_Registry.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_homepage_path))
            List_Path_Registry_value_path.AddRange(Filter_for_Registry_Path(local_dataset, Table_path_table_name, Column_pt_registry_value_path))

            ' Unlike the other filters, failures in the filtering step before its Try propagate
            ' here, ending the rest of Set_Arrays.
            List_Name_browser_path.AddRange(Filter_as_query_for_browser(local_dataset, Table_Browsers_table_name, ""))

            ' Concatenation only: an adware with both a file and a folder entry contributes two
            ' items.
            List_Name_all.AddRange(List_Name_file)
            List_Name_all.AddRange(List_Name_Folder)
            List_Name_all.AddRange(List_Name_GUID_name)
            List_Name_all.AddRange(List_Name_url)
            List_Name_all.AddRange(List_Name_Extension)
            List_Name_all.AddRange(List_Name_task)
            List_Name_all.AddRange(List_Name_startup)
            List_Name_all.AddRange(List_Name_uninstall)
            List_Name_all.AddRange(List_Name_service)
            List_Name_all.AddRange(List_Name_publisher_name)

            ' Mode 0 variant of List_Name_all. It takes only the mode 0 file and folder names but
            ' the same unfiltered GUID, url, extension, task, startup, uninstall, service and
            ' publisher lists.
            List_Name_all0.AddRange(List_Name_file0)
            List_Name_all0.AddRange(List_Name_Folder0)
            List_Name_all0.AddRange(List_Name_GUID_name)
            List_Name_all0.AddRange(List_Name_url)
            List_Name_all0.AddRange(List_Name_Extension)
            List_Name_all0.AddRange(List_Name_task)
            List_Name_all0.AddRange(List_Name_startup)
            List_Name_all0.AddRange(List_Name_uninstall)
            List_Name_all0.AddRange(List_Name_service)
            List_Name_all0.AddRange(List_Name_publisher_name)

            ' Holds only mode 1 file and folder names; no other definition kinds are added.
            List_Name_All1.AddRange(List_Name_file1)
            List_Name_All1.AddRange(List_Name_Folder1)

            ' Pairs mode 0 file names with url names, so one list serves both kinds of match.
            List_Name_file0_plus_url.AddRange(List_Name_file0)
            List_Name_file0_plus_url.AddRange(List_Name_url)

            List_Name_folder0_plus_url.AddRange(List_Name_Folder0)
            List_Name_folder0_plus_url.AddRange(List_Name_url)

            ' Same two sources as List_Name_file0_plus_url.
            List_Name_Common_for_files.AddRange(List_Name_file0)
            List_Name_Common_for_files.AddRange(List_Name_url)

            List_Name_Common_for_folders.AddRange(List_Name_Folder0)
            List_Name_Common_for_folders.AddRange(List_Name_url)

            ' Homepage and registry_value keys are left out of this union.
            List_Path_allpath_for_registry.AddRange(List_Path_Program_Registry)
            List_Path_allpath_for_registry.AddRange(List_Path_user_Registry)
            List_Path_allpath_for_registry.AddRange(List_Path_Registry_GUID_Path)
            List_Path_allpath_for_registry.AddRange(List_Path_uninstall_Registry)
            List_Path_allpath_for_registry.AddRange(List_Path_Extension_Registry)
            List_Path_allpath_for_registry.AddRange(List_Path_Shortcut_Registry)
            List_Path_allpath_for_registry.AddRange(List_Path_Startup_Registry)
            List_Path_allpath_for_registry.AddRange(List_Path_Service_Registry)

            ' Junk and system32 folders are left out of this union.
            List_Path_allpath_for_folder.AddRange(List_Path_Program_Folder)
            List_Path_allpath_for_folder.AddRange(List_Path_user_Folder)
            List_Path_allpath_for_folder.AddRange(List_Path_uninstall_Folder)
            List_Path_allpath_for_folder.AddRange(List_Path_Extension_Folder)
            List_Path_allpath_for_folder.AddRange(List_Path_Shortcut_Folder)
            List_Path_allpath_for_folder.AddRange(List_Path_Startup_Folder)
            List_Path_allpath_for_folder.AddRange(List_Path_Service_Folder)

        Catch ex As Exception
            ' Whatever lists were filled before the exception stay filled.
            Status = False
        End Try
        ' The counter rises only if every list above was filled without an exception.
        If Status Then
            Update_Status_Count += 1
        End If

        If StatusOfCancel Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Parses the downloaded XML and appends one row per matching "item" element to the tables of
    ''' local_dataset. The version item sets App_Version_on_server and DB_Version, and default
    ''' registry items go to List_Name_default_registry. Errors are rethrown after setting the
    ''' status text. The returned DataSet is the freshly created ds_database_main, which holds no
    ''' tables.
    ''' </summary>
    Public Function FetchKeywordsfromXML(ByVal response As System.Net.HttpWebResponse) As DataSet

        If StatusOfCancel Then
            Return Nothing
        End If
        Dim ds_database_main As New DataSet
        Dim Status As Boolean = True
        Try
            Dim doc_main0 As XmlDocument
            doc_main0 = New XmlDocument
            ' With no resolver, the parser does not fetch external resources such as DTDs or
            ' entities referenced by the downloaded document.
            doc_main0.XmlResolver = Nothing
            ' Reads the whole response stream into memory; malformed XML throws here and is
            ' rethrown to Start_connection.
            doc_main0.Load(response.GetResponseStream)
            Dim XMLnodes_main As XmlNodeList


            ' Collects every element named "item" anywhere in the document, in document order. The
            ' kind of record is decided from each item's parent element name.
            XMLnodes_main = doc_main0.GetElementsByTagName("item")

            p_CurrentLocation = "Updating"
            ' Items whose parent name matches none of the table names below are ignored.
            For item As Integer = 0 To XMLnodes_main.Count - 1
                ' Any child element not listed below is ignored.
                If XMLnodes_main(item).ParentNode.Name = Table_virus_table_name Then

                    Dim item_uid As String = ""
                    Dim item_name As String = ""
                    Dim item_type1 As String = ""
                    Dim item_p_folder_name As String = ""
                    Dim item_p_folder_mode As String = ""
                    Dim item_p_file_name As String = ""
                    Dim item_p_file_mode As String = ""
                    Dim item_guid_name As String = ""
                    Dim item_url As String = ""
                    Dim item_extension As String = ""
                    Dim item_task As String = ""
                    Dim item_startup As String = ""
                    Dim item_uninstall As String = ""
                    Dim item_service As String = ""
                    Dim item_junk_name As String = ""
                    Dim item_system32_name As String = ""
                    Dim item_system32_mode As String = ""
                    Dim item_direct_file_finder As String = ""
                    Dim item_direct_folder_finder As String = ""
                    Dim item_direct_regkey_finder As String = ""
                    Dim item_publisher_name As String = ""

                    ' Children are matched by name, so their order in the XML does not matter. A
                    ' missing child leaves its value as "", and a repeated child keeps the last
                    ' value.
                    For Item_node As Integer = 0 To XMLnodes_main(item).ChildNodes.Count - 1
                        ' Name comparison is exact, so child element names must match the
                        ' Column_vt_* strings, including case.
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_uid Then
                            item_uid = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_adware_name Then
                            item_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_type1 Then
                            item_type1 = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_folder_name Then
                            item_p_folder_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_folder_mode Then
                            item_p_folder_mode = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_file_name Then
                            item_p_file_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_file_mode Then
                            item_p_file_mode = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_GUID_name Then
                            item_guid_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_url Then
                            item_url = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_extension Then
                            item_extension = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_task Then
                            item_task = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_startup Then
                            item_startup = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_uninstall Then
                            item_uninstall = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_services Then
                            item_service = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_junk_name Then
                            item_junk_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_system32_name Then
                            item_system32_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_system32_mode Then
                            item_system32_mode = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_direct_file_finder Then
                            item_direct_file_finder = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_direct_folder_finder Then
                            item_direct_folder_finder = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_direct_regkey_finder Then
                            item_direct_regkey_finder = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_vt_publisher_name Then
                            item_publisher_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                    Next

                    ' Values are positional: the array must follow the column order set in
                    ' Create_Local_Database, or data lands in the wrong columns. Rows are
                    ' appended, so re-parsing without recreating the tables duplicates them.
                    local_dataset.Tables(Table_virus_table_name).Rows.Add(New String() {item_uid, item_name, item_type1, item_p_folder_name, item_p_folder_mode, item_p_file_name, item_p_file_mode, item_guid_name, item_url, item_extension, item_task, item_startup, item_uninstall, item_service, item_junk_name, item_system32_name, item_system32_mode, item_direct_file_finder, item_direct_folder_finder, item_direct_regkey_finder, item_publisher_name})
                End If

                ' The version item writes two shared variables instead of a table row. If several
                ' such items exist, the last one wins.
                If XMLnodes_main(item).ParentNode.Name = Table_db_version_table_name Then
                    For Item_node As Integer = 0 To XMLnodes_main(item).ChildNodes.Count - 1
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = "app_version" Then
                            App_Version_on_server = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = "db_version" Then
                            DB_Version = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                    Next

                End If

                ' Same pattern for location rows. The raw "prefix-->>remainder" strings are stored
                ' untouched; resolution happens later in Filter_for_Folder_Path and
                ' Filter_for_Registry_Path.
                If XMLnodes_main(item).ParentNode.Name = Table_path_table_name Then

                    Dim item_uid As String = ""
                    Dim item_p_program_path As String = ""
                    Dim item_p_users_path As String = ""
                    Dim item_registry_GUID_path As String = ""
                    Dim item_uninstall_path As String = ""
                    Dim item_extension_path As String = ""
                    Dim item_shortcut_path As String = ""
                    Dim item_startup_path As String = ""
                    Dim item_service_path As String = ""
                    Dim item_junk_path As String = ""
                    Dim item_system32_path As String = ""
                    Dim item_homepage_path As String = ""
                    Dim item_registry_value_path As String = ""

                    For Item_node As Integer = 0 To XMLnodes_main(item).ChildNodes.Count - 1
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_uid Then
                            item_uid = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_program_path Then
                            item_p_program_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_users_path Then
                            item_p_users_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_registry_GUID_path Then
                            item_registry_GUID_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_uninstall_path Then
                            item_uninstall_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_extension_path Then
                            item_extension_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_shortcut_path Then
                            item_shortcut_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_startup_path Then
                            item_startup_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_services_path Then
                            item_service_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_junk_path Then
                            item_junk_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_system32_path Then
                            item_system32_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_homepage_path Then
                            item_homepage_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_pt_registry_value_path Then
                            item_registry_value_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                    Next

                    ' Array order must match the thirteen path columns added in
                    ' Create_Local_Database.
                    local_dataset.Tables(Table_path_table_name).Rows.Add(New String() {item_uid, item_p_program_path, item_p_users_path, item_registry_GUID_path, item_uninstall_path, item_extension_path, item_shortcut_path, item_startup_path, item_service_path, item_junk_path, item_system32_path, item_homepage_path, item_registry_value_path})
                End If

                ' Exception items become four-column rows, read later through Filter_as_query.
                If XMLnodes_main(item).ParentNode.Name = Table_exception_table_name Then

                    Dim item_uid As String = ""
                    Dim item_exception_for_folder As String = ""
                    Dim item_exception_for_registry As String = ""
                    Dim item_exception_for_process As String = ""

                    For Item_node As Integer = 0 To XMLnodes_main(item).ChildNodes.Count - 1
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_et_uid Then
                            item_uid = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_et_exception_for_folder Then
                            item_exception_for_folder = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_et_exception_for_registry Then
                            item_exception_for_registry = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_et_exception_for_process Then
                            item_exception_for_process = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                    Next

                    ' A missing exception child becomes "", which Filter_as_query skips.
                    local_dataset.Tables(Table_exception_table_name).Rows.Add(New String() {item_uid, item_exception_for_folder, item_exception_for_registry, item_exception_for_process})
                End If

                ' Browser items keep their unresolved path. Filter_as_query_for_browser resolves
                ' it and drops rows whose folder is missing.
                If XMLnodes_main(item).ParentNode.Name = Table_Browsers_table_name Then

                    Dim item_uid As String = ""
                    Dim item_name As String = ""
                    Dim item_path As String = ""
                    Dim item_file_name As String = ""
                    Dim item_action As String = ""

                    For Item_node As Integer = 0 To XMLnodes_main(item).ChildNodes.Count - 1
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_bw_uid Then
                            item_uid = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_bw_browser_name Then
                            item_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_bw_browser_path Then
                            item_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_bw_browser_file_name Then
                            item_file_name = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_bw_browser_file_action Then
                            item_action = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                    Next

                    ' Column order here is what Filter_as_query_for_browser reads by index 0 to 4.
                    local_dataset.Tables(Table_Browsers_table_name).Rows.Add(New String() {item_uid, item_name, item_path, item_file_name, item_action})

                End If

                ' These items are never added to the default registry DataTable.
                If XMLnodes_main(item).ParentNode.Name = Table_default_registry_table_name Then

                    Dim item_uid As String = ""
                    Dim item_reg_key_path As String = ""
                    Dim item_reg_value As String = ""
                    Dim item_reg_data As String = ""
                    Dim item_reg_type As String = ""

                    For Item_node As Integer = 0 To XMLnodes_main(item).ChildNodes.Count - 1
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_dr_uid Then
                            item_uid = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_dr_reg_key_path Then
                            item_reg_key_path = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_dr_reg_value Then
                            item_reg_value = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_dr_reg_data Then
                            item_reg_data = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If
                        If XMLnodes_main(item).ChildNodes(Item_node).Name = Column_dr_reg_type Then
                            item_reg_type = XMLnodes_main(item).ChildNodes(Item_node).InnerText
                        End If

                    Next

                    ' A value containing one of the marker words would make the string ambiguous
                    ' for whatever code splits it.
                    List_Name_default_registry.Add(item_uid & " <path> " & item_reg_key_path & " <reg_value> " & item_reg_value & " <reg_data> " & item_reg_data & " <reg_type> " & item_reg_type)

                End If

            Next

        Catch ex As Exception
            p_CurrentLocation = "Failed."
            Status = False
            ' The Status and counter code after the Try never runs on failure, because the
            ' exception leaves the function here.
            Throw
        End Try

        If Status Then
            Update_Status_Count += 1
        End If

        p_CurrentLocation = "Updated"
        ' Any rows already added before an exception stay in local_dataset.
        Return ds_database_main

    End Function

    ''' <summary>
    ''' Returns the non-empty values of one column as plain strings. It finds the column by
    ''' comparing names across all columns. If none matches, the result is empty. Any exception is
    ''' swallowed and the values gathered so far are returned.
    ''' </summary>
    Public Function Filter_as_query(ByVal ds As DataSet, ByVal table_name As String, ByVal qryString As String, ByVal get_clm_in_array As String) As List(Of String)

        Dim temp_list_folders As List(Of String) = New List(Of String)
        Try


            Dim dsTemp As DataSet
            dsTemp = New DataSet

            temp_list_folders.Clear()


            dsTemp.Tables.Clear()
            ' The filter is set on ds's table view, but rows are read from local_dataset's view;
            ' these are one view only when ds is local_dataset, as every caller here passes.
            ds.Tables(table_name).DefaultView.RowFilter = qryString

            Dim dtRes As DataTable
            ' ToTable copies only the rows visible through the current RowFilter into a new
            ' DataTable.
            dtRes = local_dataset.Tables(table_name).DefaultView.ToTable

            dsTemp.Tables.Add(dtRes)

            For n As Integer = 0 To dsTemp.Tables(0).Columns.Count - 1
                If dsTemp.Tables(0).Columns(n).ColumnName = get_clm_in_array Then
                    For m As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1
                        ' In Visual Basic, comparing a string with Nothing treats Nothing as "",
                        ' so empty cells and DBNull cells are skipped.
                        If dsTemp.Tables(0).Rows(m).Item(n).ToString <> Nothing Then
                            temp_list_folders.Add(dsTemp.Tables(0).Rows(m).Item(n).ToString)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
        Return temp_list_folders
    End Function

    ''' <summary>
    ''' Same filtering as Filter_as_query, but each entry is prefixed with column 1, which is
    ''' adware_name in the definition table. For example, adware_name "A" with url "b" gives
    ''' "A&lt;split&gt;b". Calling it on a table whose column 1 holds something else would prefix
    ''' that value instead.
    ''' </summary>
    Public Function Filter_as_query_with_name(ByVal ds As DataSet, ByVal table_name As String, ByVal qryString As String, ByVal get_clm_in_array As String) As List(Of String)

        Dim temp_list_folders As List(Of String) = New List(Of String)
        Try


            Dim dsTemp As DataSet
            dsTemp = New DataSet

            temp_list_folders.Clear()


            dsTemp.Tables.Clear()
            ds.Tables(table_name).DefaultView.RowFilter = qryString

            Dim dtRes As DataTable
            dtRes = local_dataset.Tables(table_name).DefaultView.ToTable

            dsTemp.Tables.Add(dtRes)

            For n As Integer = 0 To dsTemp.Tables(0).Columns.Count - 1
                If dsTemp.Tables(0).Columns(n).ColumnName = get_clm_in_array Then
                    For m As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1
                        If dsTemp.Tables(0).Rows(m).Item(n).ToString <> Nothing Then
                            ' Only the selected column is checked for emptiness; an empty adware
                            ' name still produces an entry starting with "<split>".
                            temp_list_folders.Add(dsTemp.Tables(0).Rows(m).Item(1).ToString & "<split>" & dsTemp.Tables(0).Rows(m).Item(n).ToString)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
        Return temp_list_folders
    End Function

    ''' <summary>
    ''' Resolves each browser row's "variable--&gt;&gt;remainder" path against the environment and
    ''' keeps only rows whose folder exists, as one formatted string per row. The filter and copy
    ''' steps sit outside the Try, so their exceptions reach the caller; errors inside the loop end
    ''' it and return the rows gathered so far.
    ''' </summary>
    Public Function Filter_as_query_for_browser(ByVal ds As DataSet, ByVal table_name As String, ByVal qryString As String) As List(Of String)

        Dim organizing As New List(Of String)

        Dim dsTemp As DataSet
        dsTemp = New DataSet

        organizing.Clear()
        dsTemp.Tables.Clear()
        ' An empty qryString clears any filter left on this view.
        ds.Tables(table_name).DefaultView.RowFilter = qryString

        Dim dtRes As DataTable
        dtRes = local_dataset.Tables(table_name).DefaultView.ToTable

        dsTemp.Tables.Add(dtRes)

        Try
            For m As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1
                Dim item_uid As String = ""
                Dim item_name As String = ""
                Dim item_path As String = ""
                Dim item_file_name As String = ""
                Dim item_action As String = ""

                item_uid = dsTemp.Tables(0).Rows(m).Item(0).ToString
                item_name = dsTemp.Tables(0).Rows(m).Item(1).ToString

                ' Rows with no path are never kept, because item_path stays Nothing and fails the
                ' final check.
                If dsTemp.Tables(0).Rows(m).Item(2).ToString <> Nothing Then


                    Dim foldername As String = String.Empty
                    Dim second_last_folder_name As String = String.Empty

                    ' The prefix before "-->>" is used as an environment variable name; the rest
                    ' is appended after a backslash.
                    foldername = LeftOf(dsTemp.Tables(0).Rows(m).Item(2).ToString, "-->>")
                    second_last_folder_name = RightOf(dsTemp.Tables(0).Rows(m).Item(2).ToString, "-->>")
                    ' An unset variable returns Nothing. _browser_path then stays Nothing and the
                    ' existence check fails, so the row is dropped.
                    Dim Actual_folder_name As String = Environment.GetEnvironmentVariable(foldername)
                    Dim _browser_path As String = Nothing
                    If Actual_folder_name <> Nothing Then
                        _browser_path = Actual_folder_name & "\" & second_last_folder_name
                    End If

                    ' For example, if the variable resolves to "C:\Base" and the remainder is
                    ' "Sub", the row is kept only when "C:\Base\Sub" exists.
                    If My.Computer.FileSystem.DirectoryExists(_browser_path) Then
                        item_path = _browser_path
                    Else
                        item_path = Nothing

                    End If
                Else
                    item_path = Nothing
                End If

                ' Columns 3 and 4 are file name and action in Create_Local_Database's column
                ' order.
                item_file_name = dsTemp.Tables(0).Rows(m).Item(3).ToString
                item_action = dsTemp.Tables(0).Rows(m).Item(4).ToString


                ' Only rows whose folder exists reach the list; for them the formatted string is
                ' built.
                If item_path <> Nothing Then
                    Dim temp_browser_data As String = item_uid & " <name> " & item_name & " <path> " & item_path & " <file_name> " & item_file_name & " <action> " & item_action
                    organizing.Add(temp_browser_data)
                End If
            Next
        Catch ex As Exception

        End Try

        Return organizing
    End Function

    ''' <summary>
    ''' Turns every non-empty cell of one path column into an absolute folder path and keeps those
    ''' that exist. The rows are read directly, so any DefaultView RowFilter is ignored. A cell for
    ''' which GetEnvironmentVariable throws is skipped, but other exceptions propagate.
    ''' </summary>
    Public Function Filter_for_Folder_Path(ByVal ds As DataSet, ByVal table_name As String, ByVal get_clm_in_array As String) As List(Of String)

        Dim temp_list_folder_path As List(Of String) = New List(Of String)

        temp_list_folder_path.Clear()

        ' Finds the column by name; an unknown name gives an empty list.
        For item_clm As Integer = 0 To ds.Tables(table_name).Columns.Count - 1
            If ds.Tables(table_name).Columns(item_clm).ColumnName = get_clm_in_array Then
                For item_row As Integer = 0 To ds.Tables(table_name).Rows.Count - 1
                    ' Empty and DBNull cells compare equal to Nothing and are skipped.
                    If ds.Tables(table_name).Rows(item_row).Item(item_clm).ToString <> Nothing Then
                        Dim foldername As String = String.Empty
                        Dim second_last_folder_name As String = String.Empty
                        Dim foldrer_name_into_path As String = Nothing

                        foldername = LeftOf(ds.Tables(table_name).Rows(item_row).Item(item_clm).ToString, "-->>")
                        second_last_folder_name = RightOf(ds.Tables(table_name).Rows(item_row).Item(item_clm).ToString, "-->>")

                        ' A failing lookup leaves foldrer_name_into_path as Nothing, which skips
                        ' the row below.
                        Try
                            foldrer_name_into_path = Environment.GetEnvironmentVariable(foldername)
                        Catch ex As Exception

                        End Try
                        ' The path is joined with a single backslash. A remainder with a leading
                        ' backslash gives a doubled separator, which DirectoryExists still accepts
                        ' on Windows.
                        If foldrer_name_into_path <> Nothing AndAlso My.Computer.FileSystem.DirectoryExists(foldrer_name_into_path & "\" & second_last_folder_name) Then
                            temp_list_folder_path.Add(foldrer_name_into_path & "\" & second_last_folder_name)
                        End If


                    End If
                Next
            End If
        Next


        Return temp_list_folder_path
    End Function

    ''' <summary>
    ''' Opens a writable RegistryKey for each non-empty cell of the form "hive--&gt;&gt;subkey" and
    ''' returns the keys that opened. The keys are left open for the list's users. Unknown hives,
    ''' missing subkeys and keys that cannot be opened for writing, such as when access is denied,
    ''' are dropped.
    ''' </summary>
    Public Function Filter_for_Registry_Path(ByVal ds As DataSet, ByVal table_name As String, ByVal get_clm_in_array As String) As List(Of RegistryKey)
        Dim temp_list_folder_path As List(Of RegistryKey)
        temp_list_folder_path = New List(Of RegistryKey)
        temp_list_folder_path.Clear()

        Try
            For n As Integer = 0 To ds.Tables(table_name).Columns.Count - 1
                If ds.Tables(table_name).Columns(n).ColumnName = get_clm_in_array Then
                    For m As Integer = 0 To ds.Tables(table_name).Rows.Count - 1
                        ' Empty and DBNull cells compare equal to Nothing and are skipped.
                        If ds.Tables(table_name).Rows(m).Item(n).ToString <> Nothing Then
                            Dim main_registry_path As String = String.Empty
                            Dim second_last_registry_key As String = String.Empty
                            Dim Main_Registry_Key As RegistryKey = Nothing

                            ' For example, "HKEY_CURRENT_USER-->>Software\X" splits into the hive
                            ' name "HKEY_CURRENT_USER" and the subkey path "Software\X".
                            main_registry_path = LeftOf(ds.Tables(table_name).Rows(m).Item(n).ToString, "-->>")
                            second_last_registry_key = RightOf(ds.Tables(table_name).Rows(m).Item(n).ToString, "-->>")

                            ' An empty hive part skips the row before any registry access.
                            If Not String.IsNullOrEmpty(main_registry_path) Then
                                ' Only these five full hive names are recognised; abbreviations
                                ' such as "HKCU" leave Main_Registry_Key as Nothing and the row is
                                ' dropped.
                                Select Case main_registry_path
                                    Case "HKEY_CLASSES_ROOT"
                                        Main_Registry_Key = Registry.ClassesRoot
                                    Case "HKEY_CURRENT_USER"
                                        Main_Registry_Key = Registry.CurrentUser
                                    Case "HKEY_LOCAL_MACHINE"
                                        Main_Registry_Key = Registry.LocalMachine
                                    Case "HKEY_CURRENT_CONFIG"
                                        Main_Registry_Key = Registry.CurrentConfig
                                    Case "HKEY_USERS"
                                        Main_Registry_Key = Registry.Users
                                End Select
                                If Main_Registry_Key IsNot Nothing Then
                                    Try
                                        ' Passing True opens the key for writing. Exceptions from
                                        ' a key that cannot be opened that way are caught below
                                        ' and the entry is dropped.
                                        Dim registry_key1 As RegistryKey = Main_Registry_Key.OpenSubKey(second_last_registry_key, True)
                                        ' OpenSubKey returns Nothing for a subkey that does not
                                        ' exist, so the row adds nothing.
                                        If registry_key1 IsNot Nothing Then
                                            temp_list_folder_path.Add(registry_key1)
                                            Main_Registry_Key.Close()
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If

                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
        Return temp_list_folder_path
    End Function

    ''' <summary>
    ''' Called at the end of Create_Local_Database; its body is empty, so it adds no rows.
    ''' </summary>
    Private Sub create_rows()
    End Sub
End Module
