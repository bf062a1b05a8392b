' Stand-in for the maker's data helper UtilidadesNet.ConexionNet (called members only). It runs the
' program's statements on its OleDbConnection. Callers read the result at once and never check for
' errors, so a failing statement is written to standard error and gives an empty result or 0 rows.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Namespace Global.UtilidadesNet

    Public Class ConexionNet
        Public _conexion As OleDbConnection

        Public Sub New(conexion As OleDbConnection)
            _conexion = conexion
        End Sub

        ''' <summary>Opens the program's own database, DatosGestion.mdb in its folder.</summary>
        Public Shared Function AbrirConexion() As ConexionNet
            Dim conexion As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=DatosGestion.mdb")
            conexion.Open()
            Return New ConexionNet(conexion)
        End Function

        ''' <summary>Reads a query; valores, where given, fill its ? marks in order.</summary>
        Public Function ConsultaBD_DataTable(sql As String, ParamArray valores() As Object) As DataTable
            Dim tabla As New DataTable
            Try
                Using cmd = _conexion.Comando(sql), lector = Parametros(cmd, valores).ExecuteReader()
                    tabla.Load(lector)
                End Using
            Catch ex As Exception
                Console.Error.WriteLine("ConexionNet: " & ex.Message & " [" & sql & "]")
            End Try
            Return tabla
        End Function

        Public Function ConsultaBD_DataTableReader(sql As String, ParamArray valores() As Object) As DataTableReader
            Return ConsultaBD_DataTable(sql, valores).CreateDataReader()
        End Function

        Private Shared Function Parametros(cmd As Mono.Data.Sqlite.SqliteCommand, valores() As Object) As Mono.Data.Sqlite.SqliteCommand
            For Each valor In valores
                cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = valor})
            Next
            Return cmd
        End Function

        ''' <summary>Runs a statement and gives the rows it touched.</summary>
        Public Function GrabacionBD(sql As String, ParamArray valores() As Object) As Integer
            Try
                Using cmd = _conexion.Comando(sql)
                    Return Parametros(cmd, valores).ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Console.Error.WriteLine("ConexionNet: " & ex.Message & " [" & sql & "]")
                Return 0
            End Try
        End Function

        ''' <summary>Inserts a row from a list "COLUMN=value, ...".</summary>
        Public Function Insert_BD_Local(tabla As String, campos As String, valores As String, identidad As Boolean, condicion As String) As Integer
            Dim pares = Asignaciones(campos)
            Return GrabacionBD("INSERT INTO " & tabla & " (" & String.Join(", ", pares.Select(Function(p) p(0))) & ") VALUES (" & String.Join(", ", pares.Select(Function(p) p(1))) & ")")
        End Function

        ''' <summary>Updates the rows that condicion keeps from a list "COLUMN=value, ..."; a column named alone is set to True.</summary>
        Public Function Update_BD_Local(tabla As String, campos As String, valores As String, identidad As Boolean, condicion As String, todos As Boolean, campoFecha As String, desde As String, hasta As String, codigo As Long) As Integer
            Return GrabacionBD("UPDATE " & tabla & " SET " & String.Join(", ", Asignaciones(campos).Select(Function(p) p(0) & "=" & p(1))) & " WHERE " & condicion)
        End Function

        ''' <summary>Splits "A='x, y', B=2, C" into its column and value pairs, commas inside quotes kept.</summary>
        Private Shared Function Asignaciones(campos As String) As List(Of String())
            Dim pares As New List(Of String())
            For Each m As Match In Regex.Matches(campos, "\s*([^=,]+?)\s*(?:=\s*((?:'[^']*')+|[^,]*?)\s*)?(?:,|$)")
                If m.Groups(1).Value.Trim().Length > 0 Then pares.Add({m.Groups(1).Value, If(m.Groups(2).Success, m.Groups(2).Value, "TRUE")})
            Next
            Return pares
        End Function
    End Class

End Namespace
