' Stand-in for System.Data.OleDb with the Jet 4.0 provider, which Mono does not implement.
' The program's own code keeps its OleDb calls and Access SQL; this replacement runs them on
' SQLite (Mono.Data.Sqlite) against the file named by "Data Source", with "\" mapped to the
' system's separator and the Jet password ignored. Jet's len, mid, instr and right are added
' as SQLite functions (right is a keyword in SQLite, so Jet's right( is called jetright( there);
' SQLite's like is already case-insensitive as Jet's is.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Friend ReadOnly Conn As SqliteConnection
        Private Shared registered As Boolean

        ''' <summary>
        ''' Every key other than Data Source is dropped, including Provider; the public
        ''' OleDbConnection rejects a connection string that names no provider.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            If Not registered Then
                SqliteFunction.RegisterFunction(GetType(JetLen))
                SqliteFunction.RegisterFunction(GetType(JetMid))
                SqliteFunction.RegisterFunction(GetType(JetInstr))
                SqliteFunction.RegisterFunction(GetType(JetRight))
                registered = True
            End If
            Dim src As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim().ToLower() = "data source" Then src = kv(1).Trim()
            Next
            src = src.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Conn = New SqliteConnection("Data Source=" & src & ";Version=3;FailIfMissing=True")
        End Sub

        Public Sub Open()
            Conn.Open()
        End Sub

        Public Sub Close()
            Conn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Conn.Dispose()
        End Sub

        Friend Shared Function JetSql(ByVal sql As String) As String
            Return Text.RegularExpressions.Regex.Replace(sql, "\bright\s*\(", "jetright(", Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function
    End Class

    ''' <summary>
    ''' Only ExecuteNonQuery is offered here; the public OleDbCommand also has ExecuteReader and
    ''' ExecuteScalar.
    ''' </summary>
    Public Class OleDbCommand
        Implements IDisposable
        Friend ReadOnly Cmd As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Cmd = New SqliteCommand(OleDbConnection.JetSql(sql), connection.Conn)
            Parameters = New OleDbParameterCollection(Cmd)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Cmd.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Cmd.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Cmd As SqliteCommand
        Friend Sub New(ByVal c As SqliteCommand)
            Cmd = c
        End Sub
        ' OLE DB binds "?" placeholders by position, so the name is not passed on.
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqliteParameter
            Dim p As New SqliteParameter()
            p.Value = value
            Cmd.Parameters.Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly Adapter As SqliteDataAdapter

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Adapter = New SqliteDataAdapter(OleDbConnection.JetSql(sql), connection.Conn)
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Adapter = New SqliteDataAdapter(selectCommand.Cmd)
        End Sub

        ''' <summary>
        ''' Only Fill(DataSet, String) exists here, while the public adapter can also fill a
        ''' DataTable directly.
        ''' </summary>
        Public Function Fill(ByVal ds As DataSet, ByVal srcTable As String) As Integer
            Return Adapter.Fill(ds, srcTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Adapter.Dispose()
        End Sub
    End Class

    <SqliteFunction(Name:="len", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetLen
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return Len(CStr(args(0)))
        End Function
    End Class

    <SqliteFunction(Name:="mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMid
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            If args.Length > 2 Then Return Mid(CStr(args(0)), CInt(args(1)), CInt(args(2)))
            Return Mid(CStr(args(0)), CInt(args(1)))
        End Function
    End Class

    <SqliteFunction(Name:="instr", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetInstr
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) OrElse IsDBNull(args(1)) Then Return DBNull.Value
            Return InStr(CStr(args(0)), CStr(args(1)), CompareMethod.Text)
        End Function
    End Class

    <SqliteFunction(Name:="jetright", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return Right(CStr(args(0)), CInt(args(1)))
        End Function
    End Class

End Namespace
