' Stand-ins for the user32 calls the program declares on Windows, which Mono has no library for.
' SystemParametersInfo(SPI_SETDESKWALLPAPER) does the host's part: it records the new wallpaper
' in HKCU\Control Panel\Desktop\Wallpaper, the value the program reads back. GetDC has no screen
' device here and gives no handle, so ReleaseDC has none to free.
Imports Microsoft.Win32

Module User32
    Public Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer
        If uAction <> 20 Then Return 0
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Control Panel\Desktop\") '与程序读的键同名：Mono 按名缓存键
        key.SetValue("Wallpaper", lpvParam)
        key.Close()
        Return 1
    End Function
End Module

Public Class API
    Public Shared Function GetDC(ByVal hwnd As IntPtr) As IntPtr
        Return IntPtr.Zero
    End Function

    Public Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
        Return 1
    End Function
End Class
