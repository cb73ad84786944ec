' 由 data\sql\*.sql 生成程序读的词典库：每个 X.sql 生成 X.mdb（SQLite），
' 存储字段用程序的 DcJmJmZf 加密，hzck 再用 JmjmFile 加密成 hzck.db。
' 用法：mono MakeDb.exe <src\data 目录>
Imports System.IO
Imports Mono.Data.Sqlite
Imports telvivik

Module Program
    ''' <summary>
    ''' Each row pairs a table with the column to encrypt. A database without that table makes the
    ''' update fail, and the catch below skips it.
    ''' </summary>
    Private ReadOnly Jmzd As String(,) = {{"hzck", "CM"}, {"cxjg", "CM"}, {"hyzj", "ZJ"}, {"zhck", "CY"}}

    <SqliteFunction(Name:="jm", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Private Class Jm
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return ModFunction.DcJmJmZf(CStr(args(0)), 1, Sub_Main.YSMM)
        End Function
    End Class

    Sub Main(ByVal args() As String)
        ' jm has to be registered before any connection runs the update statements that call it.
        SqliteFunction.RegisterFunction(GetType(Jm))
        Dim dir As String = Path.GetFullPath(args(0))
        For Each sqlFile As String In Directory.GetFiles(Path.Combine(dir, "sql"), "*.sql")
            Dim name As String = Path.GetFileNameWithoutExtension(sqlFile)
            Dim mdb As String = Path.Combine(dir, name & ".mdb")
            ' The old file is removed so that each run starts from an empty database. Otherwise
            ' the script would load into old data, and rows already encrypted would be encrypted a
            ' second time.
            File.Delete(mdb)
            Using conn As New SqliteConnection("Data Source=" & mdb & ";Version=3")
                conn.Open()
                Using cmd As New SqliteCommand(File.ReadAllText(sqlFile), conn)
                    cmd.ExecuteNonQuery()
                End Using
                For i As Integer = 0 To Jmzd.GetLength(0) - 1
                    Try
                        Using cmd As New SqliteCommand("update " & Jmzd(i, 0) & " set " & Jmzd(i, 1) & " = jm(" & Jmzd(i, 1) & ")", conn)
                            cmd.ExecuteNonQuery()
                        End Using
                    Catch ex As SqliteException '库中无此表
                    End Try
                Next
            End Using
            If name = "hzck" Then
                ' JmjmFile with "in" leaves its output as hzckmi.mdb, which is moved into place.
                ' Any old hzck.db is deleted first because File.Move fails when the target exists.
                ' The plain hzck.mdb is then removed.
                ModFunction.JmjmFile(mdb, Sub_Main.YSMM, "in")
                File.Delete(Path.Combine(dir, "hzck.db"))
                File.Move(Path.Combine(dir, "hzckmi.mdb"), Path.Combine(dir, "hzck.db"))
                File.Delete(mdb)
            End If
            Console.WriteLine(name)
        Next
    End Sub
End Module
