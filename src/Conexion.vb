' Holds two shared sets of OLE DB connection, command, reader and adapter objects, and builds the
' Access connection string; the module never opens anything itself.
Imports System.Data.OleDb
Module Conexion
    Public CnAcc As New OleDbConnection
    Public CmdAcc As New OleDbCommand
    Public DrAcc As OleDbDataReader
    Public AdapterAcc As New OleDbDataAdapter
    Public CnAccPrimario As New OleDbConnection
    Public CmdAccPrimario As New OleDbCommand
    Public DrAccPrimario As OleDbDataReader
    Public AdapterAccPrimario As New OleDbDataAdapter
    Public Function StringAccess() As String
        Dim Cn As String
        ' Jet 4.0 provider with a fixed file path, so the database must exist there.
        Cn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Welrevia.Net\Checador\WelreviaAsistencias.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        Return Cn
    End Function

End Module
