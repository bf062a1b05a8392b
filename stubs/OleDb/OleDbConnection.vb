' Stand-in for System.Data.OleDb.OleDbConnection and the Jet/Access engine behind it, which Linux
' lacks. It hands the work on to SQLite through Mono.Data.Sqlite: Data Source names the file, taken
' by its file name in the program's folder, and a missing file is created from Reservas.sql.
' Only the Jet SQL that the program's statements use is carried over.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetInstr))
            SqliteFunction.RegisterFunction(GetType(JetFormatDateTime))
            SqliteFunction.RegisterFunction(GetType(JetNow))
            SqliteFunction.RegisterFunction(GetType(JetConcat))
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property DataSource As String
            Get
                Return Regex.Match(ConnectionString, "data source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            End Get
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>The SQLite file: the data source's file name, in the program's folder.</summary>
        Friend ReadOnly Property Fichero As String
            Get
                Dim carpeta As String = Path.GetDirectoryName(GetType(OleDbConnection).Assembly.Location)
                Return Path.Combine(carpeta, Path.GetFileName(DataSource.Replace("\"c, "/"c)))
            End Get
        End Property

        Public Sub Open()
            If Sqlite IsNot Nothing Then Return
            Dim nuevo As Boolean = Not File.Exists(Fichero)
            Sqlite = New SqliteConnection("Data Source=" & Fichero)
            Sqlite.Open()
            If nuevo Then
                Dim script As String = File.ReadAllText(Path.Combine(Path.GetDirectoryName(Fichero), "Reservas.sql"))
                Using cmd As New SqliteCommand(script, Sqlite)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        ''' <summary>A command for a Jet statement, on this connection (opened if it is closed).</summary>
        Friend Function Comando(sql As String) As SqliteCommand
            Open()
            Return New SqliteCommand(Traducir(sql), Sqlite)
        End Function

        ''' <summary>
        ''' Carries Jet's dialect over to SQLite: #m/d/yyyy# literals, text that Jet would store as a
        ''' date (written in the current culture), @@Identity and INSERT without INTO. Dates become
        ''' ISO text, with Jet's day 1899-12-30 for a time alone.
        ''' </summary>
        Friend Shared Function Traducir(sql As String) As String
            sql = Regex.Replace(sql, "#([^#']+)#", Function(m) "'" & Iso(m.Groups(1).Value, CultureInfo.InvariantCulture) & "'")
            sql = Regex.Replace(sql, "'(\d{1,4}[/.-]\d{1,2}[/.-]\d{1,4}( \d{1,2}:\d{2}(:\d{2})?( ?[AaPp]\.? ?[Mm]\.?)?)?|\d{1,2}:\d{2}(:\d{2})?( ?[AaPp]\.? ?[Mm]\.?)?)'",
                                Function(m) "'" & Iso(m.Groups(1).Value, CultureInfo.CurrentCulture) & "'")
            sql = Regex.Replace(sql, "@@Identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Return Regex.Replace(sql, "^\s*insert\s+(?!into\b)", "insert into ", RegexOptions.IgnoreCase)
        End Function

        Private Shared Function Iso(texto As String, cultura As CultureInfo) As String
            Dim valor As Date
            If Not Date.TryParse(texto, cultura, DateTimeStyles.NoCurrentDateDefault, valor) Then Return texto
            If valor.Date = Date.MinValue Then valor = New Date(1899, 12, 30) + valor.TimeOfDay
            Return If(valor.TimeOfDay = TimeSpan.Zero, valor.ToString("yyyy-MM-dd"), valor.ToString("yyyy-MM-dd HH:mm:ss"))
        End Function
    End Class

    ''' <summary>Jet's instr(start, text, find): 1-based position of find from start, or 0.</summary>
    <SqliteFunction(Name:="instr", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetInstr
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(1)) OrElse IsDBNull(args(2)) Then Return DBNull.Value
            Return InStr(CInt(args(0)), CStr(args(1)), CStr(args(2)), CompareMethod.Text)
        End Function
    End Class

    ''' <summary>Jet's formatdatetime(value, format): 4 is the short time, HH:mm.</summary>
    <SqliteFunction(Name:="formatdatetime", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormatDateTime
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return FormatDateTime(CDate(args(0)), CType(CInt(args(1)), DateFormat))
        End Function
    End Class

    <SqliteFunction(Name:="now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class JetNow
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        End Function
    End Class

    <SqliteFunction(Name:="concat", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class JetConcat
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return String.Concat(args.Select(Function(a) If(IsDBNull(a), "", CStr(a))))
        End Function
    End Class

End Namespace
