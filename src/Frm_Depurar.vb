''' <summary>
''' Refreshes the local employee and work-schedule tables from the server, but only after the typed
''' key matches a fixed value. The Aceptar handler first empties both local tables, then copies this
''' company's employees with their fingerprint fields and photos, and then copies their schedules.
''' It shares the connections CnAcc and CnMsql, the commands CmdAcc and Cmd, the reader Dr, and
''' NTienda, the company number that filters every server query.
''' </summary>
Public Class Frm_Depurar

    Private Sub Btn_Aceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Aceptar.Click
        If TextBox1.Text = "<PASSWORD>" Then
            '###########################################################################################################'
            '*************************************ELIMINAR USUARIOS DEL CHECADOR *************************************'
            '###########################################################################################################'
            CnAcc.Open()
            ' Both local tables are emptied before anything is copied, so afterwards they hold
            ' only what the server returns. If a later step throws, the local tables stay empty or
            ' partly filled.
            CmdAcc.CommandText = "DELETE FROM AS_Empleados"
            CmdAcc.Connection = CnAcc
            CmdAcc.ExecuteNonQuery()
            CnAcc.Close()
            CnAcc.Open()
            CmdAcc.CommandText = "DELETE FROM AS_HorariosTrab"
            CmdAcc.Connection = CnAcc
            CmdAcc.ExecuteNonQuery()
            CnAcc.Close()
            '###########################################################################################################'
            '*************************************AGREGAR EMPLEADOS DESDE EL SERVIDOR**********************************'
            '###########################################################################################################'
            'Buscar empleados'
            CnMsql.Open()

            ' The inner join drops employees with no NS_Huellas row. An employee with two
            ' fingerprint rows comes back twice, and the loop below adds a local row for each.
            Cmd.CommandText = "SELECT * FROM NS_Empleados INNER JOIN NS_Huellas on NS_Huellas.NSH_IdEmpleado=NS_Empleados.DQId_Empleado  WHERE DQId_Empresa=" & NTienda
            Cmd.Connection = CnMsql
            Dr = Cmd.ExecuteReader
            While Dr.Read
                ' A recordset is opened through AbrirRecordset with a filter on AS_Id=-1, and the
                ' new row is appended to it with AddNew. ACn is closed at the end of each pass, so
                ' this reopens it for every employee.
                AbrirRecordset("SELECT * FROM AS_Empleados WHERE AS_Id=-1")
                ARs.AddNew()
                ARs.Fields("AS_Id").Value = Dr("DQId_Empleado")
                ARs.Fields("AS_Nombre").Value = Dr("DQNombre")
                ARs.Fields("AS_Paterno").Value = Dr("DQAPaterno")
                ARs.Fields("AS_Materno").Value = Dr("DQAmaterno")
                ARs.Fields("AS_CveEmp").Value = Dr("DQClaveEmp")
                ARs.Fields("AS_TipoEmpleado").Value = Dr("DQTipo_Empleado")
                ' ToString turns a DBNull fingerprint into an empty string, so a missing
                ' fingerprint is stored as "" rather than as a null.
                ARs.Fields("AS_Huella1").Value = Dr("NSH_Huella1").ToString()
                ARs.Fields("AS_Huella2").Value = Dr("NSH_Huella2").ToString()
                ARs.Fields("AS_Huella3").Value = Dr("NSH_Huella3").ToString()
                ARs.Fields("AS_Huella4").Value = Dr("NSH_Huella4").ToString()
                ARs.Fields("AS_Huella5").Value = Dr("NSH_Huella5").ToString()
                ARs.Fields("AS_Huella6").Value = Dr("NSH_Huella6").ToString()
                ARs.Fields("AS_Huella7").Value = Dr("NSH_Huella7").ToString()
                ARs.Fields("AS_Huella8").Value = Dr("NSH_Huella8").ToString()
                ARs.Fields("AS_Huella9").Value = Dr("NSH_Huella9").ToString()
                ARs.Fields("AS_Huella10").Value = Dr("NSH_Huella10").ToString()
                ARs.Fields("AS_Status").Value = 1
                ARs.Fields("AS_Empresa").Value = NTienda
                ARs.Fields("AS_Curp").Value = Dr("DQCurp").ToString()

                ARs.Update()

                ' The employee row is already saved at this point. An employee with no photo on
                ' the server (DQImagen DBNull) gets none on disk.
                If Not IsDBNull(Dr("DQImagen")) Then
                    Dim Bytes As Byte() = DirectCast(Dr("DQImagen"), Byte())
                    Dim Foto As System.Drawing.Image
                    Dim ms As New IO.MemoryStream(Bytes)
                    Foto = System.Drawing.Image.FromStream(ms)
                    ' The file is named by the server employee id, so employee 42 is saved as
                    ' C:\Empleados\42.jpg and replaces any earlier file with that name.
                    Foto.Save("C:\Empleados\" & Dr("DQId_Empleado").ToString() & ".jpg")
                    Foto.Dispose()
                    ms.Dispose()
                End If
                ACn.Close()
            End While
            CnMsql.Close()

            '###########################################################################################################'
            '*************************************AGREGAR HORARIOS DE TRABAJO ***************************************'
            '###########################################################################################################'
            CnMsql.Open()

            ' Joining on NS_Empleados limits the copied schedules to employees of company NTienda.
            Cmd.CommandText = "SELECT NSH_IdTrab,NSH_IdDia,NSH_Horario FROM NominasSis.NS_HorariosTrab  INNER JOIN NS_Empleados ON NS_Empleados.DQId_Empleado=NSH_IdTrab  WHERE DQId_Empresa=" & NTienda
            Cmd.Connection = CnMsql
            Dr = Cmd.ExecuteReader
            While Dr.Read
                CnAcc.Open()
                CmdAcc.Connection = CnAcc
                ' The ? placeholders are filled by position, so the three AddWithValue calls must
                ' stay in this column order. Their names play no part.
                CmdAcc.CommandText = "INSERT INTO AS_HorariosTrab(ATH_IdEmpleado,ATH_NDia,ATH_Horario)VALUES(?,?,?);"
                ' CmdAcc is shared with the other steps in this handler, so any parameters left on
                ' it are cleared before this insert's three are added.
                CmdAcc.Parameters.Clear()
                CmdAcc.Parameters.AddWithValue("@IdEmpleado", Dr("NSH_IdTrab"))
                CmdAcc.Parameters.AddWithValue("@NDia", Dr("NSH_IdDia"))
                CmdAcc.Parameters.AddWithValue("@Horario", Dr("NSH_Horario").ToString())
                CmdAcc.ExecuteNonQuery()
                CmdAcc.Parameters.Clear()
                CnAcc.Close()
            End While
            CnMsql.Close()

            MsgBox("Se han descargado los usuarios correctamente", MsgBoxStyle.Information, Letrero)
            TextBox1.Text = ""

        Else
            ' With a wrong key nothing is deleted or copied. The box is cleared and focused for
            ' another try.
            MsgBox("Clave incorrecta,verifique", MsgBoxStyle.Information, Letrero)
            TextBox1.Text = ""
            TextBox1.Focus()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The form closes without changing either database.
        Me.Close()
    End Sub
End Class
