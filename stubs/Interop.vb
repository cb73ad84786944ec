' Stand-ins for COM type libraries that Mono cannot load: SAPI's SpVoice (declared by the forms,
' never spoken through), Internet Controls' ShellWindows (a hidden developer tool creates it
' through a CLSID; no run reaches that line here) and InternetExplorer (ProgId
' InternetExplorer.Application: it records the address it is sent to and writes it to the trace),
' and Windows Script Host's WScript.Shell (the desktop folder, and shortcuts saved as desktop
' entry files). CreateObject finds them by their ProgId.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.SpeechLib
    Public Class SpVoice
    End Class
End Namespace

Namespace Global.SHDocVw
    Public Class ShellWindows
    End Class

    <ProgId("InternetExplorer.Application")>
    Public Class InternetExplorer
        Public LocationURL As String
        Public Visible As Boolean
        Public Sub Navigate(ByVal url As String)
            LocationURL = url
            Trace.WriteLine("IE: " & url)
        End Sub
    End Class
End Namespace

Namespace Global.IWshRuntimeLibrary
    <ProgId("WScript.Shell")>
    Public Class WshShell
        '特殊目录，如 "Desktop"
        Public ReadOnly Property SpecialFolders(ByVal mc As String) As String
            Get
                Return Environment.GetFolderPath([Enum].Parse(GetType(Environment.SpecialFolder), mc, True))
            End Get
        End Property
        Public Function CreateShortcut(ByVal lj As String) As WshShortcut
            Return New WshShortcut With {.FullName = lj}
        End Function
    End Class

    Public Class WshShortcut
        Public FullName, Description, IconLocation, TargetPath, WorkingDirectory As String
        Public WindowStyle As Integer = 1
        '存为桌面启动项文件，Windows 路径换成本机路径
        Public Sub Save()
            Dim bj = Function(s As String) s.Replace("\"c, Path.DirectorySeparatorChar)
            File.WriteAllLines(bj(FullName), {"[Desktop Entry]", "Type=Application", "Name=" & Path.GetFileNameWithoutExtension(bj(FullName)),
                "Comment=" & Description, "Exec=env LANG=zh_CN.GBK MONO_IOMAP=all mono """ & bj(TargetPath) & """",
                "Icon=" & bj(IconLocation), "Path=" & bj(WorkingDirectory)})
        End Sub
    End Class
End Namespace
