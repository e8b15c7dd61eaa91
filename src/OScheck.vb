''' <summary>
''' Reads the Windows product name and processor identifier from the local machine registry and
''' turns them into short labels. The two public fields take their values from the properties once,
''' when the module is first used, while OS_Version_Number reads the registry again on each call.
''' </summary>
Module OScheck

    Public OS_version As String = OSVersion

    Public Bit_Artchitechture As String = system_structure


    Public ReadOnly Property OSVersion() As String
        Get

            Dim regKey As Microsoft.Win32.RegistryKey

            ' Stays "Unknown" when the CurrentVersion key cannot be opened.
            Dim result As String = "Unknown"

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion")
            If regKey IsNot Nothing Then result = CStr(regKey.GetValue("productname"))
            If regKey IsNot Nothing Then regKey.Close()

            Return result

        End Get
    End Property


    Public ReadOnly Property system_structure() As String
        Get


            ' Only an identifier containing "x86" gives "x86"; every other identifier is reported
            ' as "x64".
            If My.Computer.Registry.LocalMachine.OpenSubKey("Hardware\Description\System\CentralProcessor\0"). _
                        GetValue("Identifier").ToString.Contains("x86") = True Then

                Return "x86"

            Else
                Return "x64"
            End If

        End Get
    End Property


    Public ReadOnly Property OS_Version_Number() As String
        Get

            Dim OS As String

            ' Lowercasing and matching space-bounded tokens maps "Windows 7 Professional" to
            ' "windows 7". The checks run in order and the first match wins.
            OS = OSVersion.ToLower
            If OS.Contains(" xp ") Then Return "windows xp"

            If OS.Contains(" vista ") Then Return "windows vista"

            If OS.Contains(" 7 ") Then Return "windows 7"

            If OS.Contains(" 8 ") Then Return "windows 8"

            If OS.Contains(" 8.1 ") Then Return "windows 8.1"

            ' No trailing space here, so "Windows Server 2008 R2" still yields "windows 2008".
            If OS.Contains(" 2003") Then Return "windows 2003"

            If OS.Contains(" 2008") Then Return "windows 2008"

            Return "Unknown"
        End Get

    End Property


End Module
