' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which no host here has: the program's
' SQL runs on SQLite through Mono.Data.Sqlite. Only the members that the program calls.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend ReadOnly Path As String
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(GetDateFunction))
            SqliteFunction.RegisterFunction(GetType(DateDiffFunction))
        End Sub

        ''' <summary>
        ''' Takes "Data Source = folder\file.sdf"; SQLite is native code, so the backslashes are
        ''' turned here.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Path = connectionString.Substring(connectionString.IndexOf("="c) + 1).Trim().Replace("\"c, "/"c)
        End Sub

        Public Sub Open()
            ' SQL Server CE does not create a missing database on Open.
            If Not File.Exists(Path) Then Throw New SqlCeException("The database file cannot be found. [ Data Source = " & Path & " ]", 25046)
            Sqlite = New SqliteConnection("Data Source=" & Path)
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Friend ReadOnly ParameterName As String
        Friend ReadOnly Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class SqlCeCommand
        Public CommandText As String
        Public Connection As SqlCeConnection
        Public ReadOnly Parameters As New List(Of SqlCeParameter)

        ''' <summary>
        ''' A new SQLite command for each call, so that a reader of an earlier call stays open. The
        ''' datepart of datediff(dd, ...) becomes a string, which SQLite can pass to a function.
        ''' </summary>
        Private Function sqliteCommand() As SqliteCommand
            Dim cmd As New SqliteCommand(Regex.Replace(CommandText, "datediff\(\s*(\w+)\s*,", "datediff('$1',", RegexOptions.IgnoreCase), Connection.Sqlite)
            For Each p As SqlCeParameter In Parameters
                cmd.Parameters.Add(New SqliteParameter(p.ParameterName, p.Value))
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Try
                Return sqliteCommand().ExecuteNonQuery()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex.ErrorCode, ex)
            End Try
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Try
                Return New SqlCeDataReader(sqliteCommand().ExecuteReader())
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex.ErrorCode, ex)
            End Try
        End Function
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return reader(ordinal)
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Public Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return reader.GetDecimal(ordinal)
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

    Public Class SqlCeException
        Inherits Exception
        Public ReadOnly NativeError As Integer

        Public Sub New(ByVal message As String, ByVal nativeError As Integer, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
            Me.NativeError = nativeError
        End Sub
    End Class

    ''' <summary>
    ''' getdate(): the local date and time.
    ''' </summary>
    <SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class GetDateFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return Now.ToString("yyyy-MM-dd HH:mm:ss")
        End Function
    End Class

    ''' <summary>
    ''' datediff(dd, start, end): the day boundaries crossed from start to end. Dates are read as
    ''' the program writes them (en-US) or as getdate() gives them.
    ''' </summary>
    <SqliteFunction(Name:="datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class DateDiffFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If Not String.Equals(CStr(args(0)), "dd", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("datediff: only dd")
            Dim us As New Globalization.CultureInfo("en-US")
            Return (Date.Parse(CStr(args(2)), us).Date - Date.Parse(CStr(args(1)), us).Date).Days
        End Function
    End Class
End Namespace
