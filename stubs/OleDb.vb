' Stand-in for System.Data.OleDb with the Jet 4.0 provider (the store's Access file), which Mono
' does not implement. Only the members this program calls, over SQLite through Mono.Data.Sqlite: the
' file is the connection string's Data Source. The Jet SQL the program sends is turned into SQLite's
' by Jet.ASqlite before it runs; ? parameters are bound by position, their names ignored, as Jet does.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private Base As SqliteConnection
        Private Lector As OleDbDataReader
        Public Property ConnectionString As String

        Public Sub Open()
            If Base IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim Archivo As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            ' Jet lets one connection write while another reads; SQLite does so in WAL mode.
            Base = New SqliteConnection("Data Source=" & Archivo & ";FailIfMissing=True;Journal Mode=WAL")
            Base.Open()
        End Sub

        Public Sub Close()
            CierraLector()
            If Base IsNot Nothing Then Base.Dispose()
            Base = Nothing
        End Sub

        ' One command over this connection: Jet SQL turned into SQLite's, values bound by position.
        Friend Function Comando(ByVal Sql As String, ByVal Valores As List(Of Object)) As SqliteCommand
            If Base Is Nothing Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
            CierraLector()
            Dim Cmd As SqliteCommand = Base.CreateCommand()
            Cmd.CommandText = Jet.ASqlite(Sql)
            For Each Valor As Object In Valores
                Cmd.Parameters.Add(New SqliteParameter With {.Value = Valor})
            Next
            Return Cmd
        End Function

        ' The reader last handed out ends when the connection closes or runs another command.
        Private Sub CierraLector()
            If Lector IsNot Nothing Then Lector.Close()
            Lector = Nothing
        End Sub

        Friend Function Abre(ByVal Cmd As SqliteCommand) As OleDbDataReader
            Lector = New OleDbDataReader(Cmd)
            Return Lector
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Using Comando As SqliteCommand = Connection.Comando(CommandText, Parameters.Valores)
                Return Comando.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return Connection.Abre(Connection.Comando(CommandText, Parameters.Valores))
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Valores As New List(Of Object)

        Public Sub AddWithValue(ByVal Nombre As String, ByVal Valor As Object)
            Valores.Add(Valor)
        End Sub

        Public Sub Clear()
            Valores.Clear()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Comando As SqliteCommand
        Private ReadOnly Lector As SqliteDataReader

        Friend Sub New(ByVal Comando As SqliteCommand)
            Me.Comando = Comando
            Lector = Comando.ExecuteReader()
        End Sub

        Public Function Read() As Boolean
            Return Lector.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal Nombre As String) As Object
            Get
                Return Lector(Nombre)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Indice As Integer) As Object
            Get
                Return Lector(Indice)
            End Get
        End Property

        Public Sub Close()
            Lector.Close()
            Comando.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
    End Class

    ' Jet SQL to SQLite's, only for what this program sends.
    Friend Module Jet
        Private ReadOnly Literal As New Regex("'(?:[^']|'')*'")
        Private ReadOnly FechaJet As New Regex("#(\d{4})[/-](\d{2})[/-](\d{2})(?: (\d{2}:\d{2}:\d{2}))?#")
        Private ReadOnly FechaTexto As New Regex("^'(\d{2})/(\d{2})/(\d{4})(?: (\d{2}:\d{2}:\d{2}))?'$")
        Private ReadOnly DiaSemana As New Regex("Weekday\(\s*([\w.]+)\s*,\s*2\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly Ahora As New Regex("\bnow\(\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly EsNulo As New Regex("\bisnull\s*\(", RegexOptions.IgnoreCase)

        ' Dates become 'yyyy-MM-dd HH:mm:ss' text (midnight when no time is given), as Jet keeps a
        ' date-only value at midnight, so that stored dates and literals compare and sort alike.
        Private Function Fecha(ByVal M As Match, ByVal Anio As Integer, ByVal Mes As Integer, ByVal Dia As Integer) As String
            Dim Hora As String = If(M.Groups(4).Success, M.Groups(4).Value, "00:00:00")
            Return "'" & M.Groups(Anio).Value & "-" & M.Groups(Mes).Value & "-" & M.Groups(Dia).Value & " " & Hora & "'"
        End Function

        Function ASqlite(ByVal Sql As String) As String
            Dim Resultado As New Text.StringBuilder
            Dim Desde As Integer = 0
            For Each M As Match In Literal.Matches(Sql)
                Resultado.Append(Codigo(Sql.Substring(Desde, M.Index - Desde)))
                Dim Texto As Match = FechaTexto.Match(M.Value)
                Resultado.Append(If(Texto.Success, Fecha(Texto, 3, 2, 1), M.Value))
                Desde = M.Index + M.Length
            Next
            Resultado.Append(Codigo(Sql.Substring(Desde)))
            Return Resultado.ToString()
        End Function

        ' The SQL outside quoted text.
        Private Function Codigo(ByVal Sql As String) As String
            Sql = Sql.Replace("+", "||")
            Sql = FechaJet.Replace(Sql, Function(Hallada) Fecha(Hallada, 1, 2, 3))
            Sql = Ahora.Replace(Sql, "datetime('now','localtime')")
            Sql = DiaSemana.Replace(Sql, "(CASE strftime('%w',$1) WHEN '0' THEN 7 ELSE CAST(strftime('%w',$1) AS INTEGER) END)")
            Dim M As Match = EsNulo.Match(Sql)
            While M.Success
                Dim Fin As Integer = M.Index + M.Length, Nivel As Integer = 1
                While Nivel > 0
                    If Sql(Fin) = "("c Then Nivel += 1
                    If Sql(Fin) = ")"c Then Nivel -= 1
                    Fin += 1
                End While
                Dim Dentro As String = Sql.Substring(M.Index + M.Length, Fin - 1 - M.Index - M.Length)
                Sql = Sql.Substring(0, M.Index) & "((" & Dentro & ") IS NULL)" & Sql.Substring(Fin)
                M = EsNulo.Match(Sql)
            End While
            Return Sql
        End Function
    End Module

End Namespace
