' Stand-in for Windows' WScript.Shell COM object, which does not exist here. The program compiles
' it in only where the OS is not Windows, and CreateObject("WScript.Shell") makes it through its
' ProgId. It has just the members the program calls. A shortcut is kept as two plain text lines,
' "TargetPath=..." and "Arguments=...", in the file at the shortcut's path.
<System.Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WScript_Shell
    Public Function CreateShortcut(ByVal shortcut_path As String) As WScript_Shortcut
        Return New WScript_Shortcut(shortcut_path)
    End Function
End Class

Public Class WScript_Shortcut
    Public Property TargetPath As String = ""
    Public Property Arguments As String = ""
    Private ReadOnly Shortcut_path As String

    ''' <summary>
    ''' Reads the shortcut at that path, or starts a new one when there is none.
    ''' </summary>
    Public Sub New(ByVal shortcut_path As String)
        Me.Shortcut_path = shortcut_path
        If Not IO.File.Exists(shortcut_path) Then Return
        For Each line As String In IO.File.ReadAllLines(shortcut_path)
            If line.StartsWith("TargetPath=") Then TargetPath = line.Substring("TargetPath=".Length)
            If line.StartsWith("Arguments=") Then Arguments = line.Substring("Arguments=".Length)
        Next
    End Sub

    Public Sub Save()
        IO.File.WriteAllLines(Shortcut_path, New String() {"TargetPath=" & TargetPath, "Arguments=" & Arguments})
    End Sub
End Class
