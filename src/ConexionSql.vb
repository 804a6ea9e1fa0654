' Shares one MySQL connection, adapter, command and reader program-wide; Cn starts without Cnx,
' which must be assigned before opening.
Imports MySql.Data.MySqlClient
Module ConexionSql
    Public Cn As New MySqlConnection
    Public Da As New MySqlDataAdapter
    Public Cmd As New MySqlCommand
    Public Dr As MySqlDataReader
    Public Cnx As String = "server=203.0.113.10;database=NominasSis;user id=UserR;password=YOUR_PASSWORD;port=3306;"

End Module
