Imports System.Configuration
Imports System.IO
Imports Npgsql

' Where the program keeps its data: the PostgreSQL database named in Web.config and the folder of
' the site on disk.
Public Module Conexiones

    Public Function Cadena() As String
        Return ConfigurationManager.ConnectionStrings("Cobranza").ConnectionString
    End Function

    ' The site's folder on the server, ending with a separator; files are written beneath it.
    Public Function StrRuta() As String
        Dim Ruta As String = AppDomain.CurrentDomain.BaseDirectory
        If Not Ruta.EndsWith(Path.DirectorySeparatorChar) Then Ruta &= Path.DirectorySeparatorChar
        Return Ruta
    End Function

    Private Function Comando(ByVal Sql As String, ByVal Con As NpgsqlConnection, ByVal Valores() As Object) As NpgsqlCommand
        Dim Cmd As New NpgsqlCommand(Sql, Con)
        For i As Integer = 0 To Valores.Length - 1
            Cmd.Parameters.AddWithValue("p" & (i + 1), If(Valores(i) Is Nothing, DBNull.Value, Valores(i)))
        Next
        Return Cmd
    End Function

    ' Runs a query whose values come as @p1, @p2 ... and returns its rows in a table named Tabla.
    Public Function Consulta(ByVal Sql As String, ByVal Tabla As String, ByVal ParamArray Valores() As Object) As DataSet
        Dim Dst As New DataSet
        Using Con As New NpgsqlConnection(Cadena())
            Using Da As New NpgsqlDataAdapter(Comando(Sql, Con, Valores))
                Da.Fill(Dst, Tabla)
            End Using
        End Using
        Return Dst
    End Function

    ' Runs a statement whose values come as @p1, @p2 ... and returns the first column of its first row.
    Public Function Ejecuta(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Object
        Using Con As New NpgsqlConnection(Cadena())
            Con.Open()
            Return Comando(Sql, Con, Valores).ExecuteScalar()
        End Using
    End Function

End Module
