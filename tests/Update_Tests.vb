''' <summary>
''' Checks that Load_Definitions, fetching from the update server on the proxy Ready set, fills the
''' program's shared version fields, dataset tables and name lists from the definitions file.
''' </summary>
Public Class Update_Tests
    Public Sub New()
        Sandbox.Ready()
    End Sub

    <Fact>
    Public Sub Database_Main_fills_the_tables_and_lists_from_the_update_server()
        ' The lists are cleared before loading, so the counts below are not doubled by the load
        ' Ready already did.
        Load_Definitions()

        Assert.Equal(4, Update_Status_Count)
        Assert.Equal("2026.12.15", DB_Version)
        Assert.Equal("1.0.0", App_Version_on_server)
        Assert.Equal(1, local_dataset.Tables(Table_virus_table_name).Rows.Count)
        Assert.Equal(2, local_dataset.Tables(Table_path_table_name).Rows.Count)
        Assert.Equal(2, local_dataset.Tables(Table_Browsers_table_name).Rows.Count)
        ' List entries join the adware name and its pattern with <split>.
        Assert.Contains("ZqDemoAdware<split>zqdemo-search.example", List_Name_url)
        Assert.Contains("ZqDemoAdware<split>ZqDemoAdware", List_Name_Folder1)
        Assert.Contains("ZqDemoAdware<split>zqdemoadware", List_Name_file0)
        Assert.Contains("ZqKeep", List_Name_exception_for_system)
        Assert.Equal(2, List_Name_default_registry.Count)
        ' A location without "-->>" is the variable's folder itself; one whose folder is missing is
        ' left out.
        Assert.Contains(Normalized(Environment.GetEnvironmentVariable("ProgramFiles") & "\"), List_Path_Program_Folder.Select(AddressOf Normalized))
        ' No Extensions folder exists in the sandbox, so no such location is kept.
        Assert.DoesNotContain(List_Path_Extension_Folder, Function(folder) folder.Contains("Extensions"))
        Assert.Contains(List_Path_user_Registry, Function(key) key.Name.ToLower = "hkey_current_user\software")
        Assert.Contains(List_Name_browser_path, Function(browser) browser.Contains("<name> Google Chrome <path> "))
    End Sub
End Class
