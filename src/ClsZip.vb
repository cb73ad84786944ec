Option Strict Off

Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' 压缩与解压（SharpZipLib）
''' </summary>
Public Class ClsZip
    ''' <summary>把文件 strFile 压缩成 strZip</summary>
    Public Shared Function ZipFile(ByVal strFile As String, ByVal strZip As String) As Boolean
        ' Any exception, such as a missing source file or a target that cannot be written, is
        ' caught and returned as False, so callers only learn whether it worked.
        Try
            ' Disposing the stream at End Using finishes the archive and closes the created file
            ' before True is returned.
            Using zs As New ZipOutputStream(File.Create(strZip))
                ' The entry holds only the file name, with no folder. For example, "C:\a\b.mdb" is
                ' stored as "b.mdb".
                zs.PutNextEntry(New ZipEntry(Path.GetFileName(strFile.Replace("\", "/"))))
                ' The whole file is read into memory at once, so its size is limited by available
                ' memory.
                Dim bt() As Byte = File.ReadAllBytes(strFile)
                zs.Write(bt, 0, bt.Length)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>把目录 strDir 压缩成 strZip</summary>
    Public Shared Function ZipDir(ByVal strDir As String, ByVal strZip As String) As Boolean
        Try
            Dim fz As New FastZip
            ' With recurse set to True, files in subfolders are included as well.
            fz.CreateZip(strZip, strDir.Replace("\", "/"), True, "")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>把 strZip 解压到目录 strDir</summary>
    Public Shared Function UnZipFile(ByVal strZip As String, ByVal strDir As String) As Boolean
        Try
            Dim fz As New FastZip
            fz.ExtractZip(strZip.Replace("\", "/"), strDir.Replace("\", "/"), "")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
