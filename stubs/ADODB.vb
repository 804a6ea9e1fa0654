' Stand-in for ADODB (ActiveX Data Objects, a COM library that Mono cannot load), with only the
' members this program calls. It works over the OleDb stand-in (stubs/OleDb.vb) as ADO works over
' OLE DB: Open of a SELECT gives a recordset on that table, where AddNew, Fields and Update insert a
' row; Open of a statement that returns no rows runs it.
Imports System.Data.OleDb
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace Global.ADODB

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum CursorLocationEnum
        adUseClientBatch = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenStatic = 3
    End Enum

    Public Class Connection
        Friend ReadOnly Conexion As New OleDbConnection

        Public Sub Open(ByVal ConnectionString As String)
            Conexion.ConnectionString = ConnectionString
            Conexion.Open()
        End Sub

        Public Sub Close()
            Conexion.Close()
        End Sub
    End Class

    Public Class Field
        Public Property Value As Object
    End Class

    Public Class Fields
        Friend ReadOnly Campos As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal Nombre As String) As Field
            Get
                If Not Campos.ContainsKey(Nombre) Then Campos(Nombre) = New Field
                Return Campos(Nombre)
            End Get
        End Property
    End Class

    Public Class Recordset
        Private Tabla As String
        Private Conexion As Connection
        Public Property LockType As LockTypeEnum
        Public Property CursorLocation As CursorLocationEnum
        Public Property Fields As New Fields

        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum)
            Conexion = ActiveConnection
            Dim Consulta As Match = Regex.Match(CStr(Source), "^\s*SELECT\b.*?\bFROM\s+(\w+)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Consulta.Success Then
                Tabla = Consulta.Groups(1).Value
            Else
                Dim Comando As New OleDbCommand With {.Connection = Conexion.Conexion, .CommandText = CStr(Source)}
                Comando.ExecuteNonQuery()
            End If
        End Sub

        Public Sub AddNew()
            Fields = New Fields
        End Sub

        Public Sub Update()
            Dim Comando As New OleDbCommand With {.Connection = Conexion.Conexion}
            Comando.CommandText = "INSERT INTO " & Tabla & "(" & String.Join(",", Fields.Campos.Keys) & ")VALUES(" & String.Join(",", Fields.Campos.Keys.Select(Function(C) "?")) & ")"
            For Each Campo As Field In Fields.Campos.Values
                Comando.Parameters.AddWithValue("", Campo.Value)
            Next
            Comando.ExecuteNonQuery()
        End Sub
    End Class

End Namespace
