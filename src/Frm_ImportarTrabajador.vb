''' <summary>
''' Copies one employee from the server database (CnMsql) into the local database (CnAcc and the ARs
''' recordset). Typing a key in TextBox1 and leaving the box runs a server lookup that fills the
''' name into TextBox2, the server id into TextBox3 and the employee type's meal and work times.
''' Button2 then uses those boxes: it checks the local table by key, and if the key is found it
''' deletes the local schedules and employee row by id. It then writes the employee with ten
''' fingerprint fields and the photo, and copies the schedules. Connections are shared globals,
''' opened and closed around each step.
''' </summary>
Public Class Frm_ImportarTrabajador

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both globals are set before the search form's Button1 is triggered, so they already hold
        ' these values when that code runs.
        Form_Actual = "ImportarTrabajador"
        Opcion_Actual = "ConsultaEmpleados"
        Frm_ConsultaEmpleadosServidor.Button1.PerformClick()
        Frm_ConsultaEmpleadosServidor.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' TextBox2 is filled only by a successful lookup in TextBox1_LostFocus, so an empty name
        ' means no server match has been loaded.
        If Trim$(TextBox2.Text) = "" Then
            MsgBox("Primero seleccione el empleado que desea importar", vbInformation, Letrero)
            Enfoca(TextBox1)
            Exit Sub
        End If
        Dim Existe As Integer = 0

        CnAcc.Open()
        CmdAcc.CommandText = "SELECT * FROM AS_Empleados WHERE AS_CveEmp=?"
        CmdAcc.Parameters.Clear()
        CmdAcc.Parameters.AddWithValue("@CveEmp", TextBox1.Text)
        DrAcc = CmdAcc.ExecuteReader
        ' Only presence matters, so reading stops after the first row.
        While DrAcc.Read
            Existe = 1
            Exit While
        End While
        CnAcc.Close()
        CmdAcc.Parameters.Clear()

        ' An existing employee is replaced rather than updated. Schedules are deleted, then the
        ' employee row, both by the server id in TextBox3, so the inserts below start from nothing
        ' stored locally for that id.
        If Existe = 1 Then
            MsgBox("El usuario que intenta importar ya se encuentra registrado,se actualizarán sus datos", vbInformation, Letrero)

            CnAcc.Open()
            CmdAcc.CommandText = "DELETE FROM AS_HorariosTrab WHERE ATH_IdEmpleado=?"
            CmdAcc.Connection = CnAcc
            CmdAcc.Parameters.Clear()
            CmdAcc.Parameters.AddWithValue("@IdEmpleado", TextBox3.Text)
            CmdAcc.ExecuteNonQuery()
            CmdAcc.Parameters.Clear()
            CnAcc.Close()

            CnAcc.Open()
            CmdAcc.CommandText = "DELETE FROM AS_Empleados WHERE AS_Id=?"
            CmdAcc.Connection = CnAcc
            CmdAcc.Parameters.Clear()
            CmdAcc.Parameters.AddWithValue("@IdEmpleado", TextBox3.Text)
            CmdAcc.ExecuteNonQuery()
            CmdAcc.Parameters.Clear()
            CnAcc.Close()

        End If

        CnMsql.Open()
        Try
            ' Because of the inner join, an employee without an NS_Huellas row returns no rows and
            ' no AS_Empleados row is written, though the schedule copy below still runs.
            Cmd.CommandText = "SELECT * FROM NS_Empleados INNER JOIN NS_Huellas on NS_Huellas.NSH_IdEmpleado=NS_Empleados.DQId_Empleado  WHERE DQId_Empleado=@IdEmpleado"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@IdEmpleado", TextBox3.Text)
            Cmd.Connection = CnMsql
            Dr = Cmd.ExecuteReader
            While Dr.Read

                ' The new row is appended through the ARs recordset rather than through CmdAcc,
                ' and ACn is closed right after Update.
                AbrirRecordset("SELECT * FROM AS_Empleados WHERE AS_Id=-1")
                ARs.AddNew()
                ARs.Fields("AS_Id").Value = Dr("DQId_Empleado")
                ARs.Fields("AS_Nombre").Value = Dr("DQNombre")
                ARs.Fields("AS_Paterno").Value = Dr("DQAPaterno")
                ARs.Fields("AS_Materno").Value = Dr("DQAmaterno")
                ARs.Fields("AS_CveEmp").Value = Dr("DQClaveEmp")
                ARs.Fields("AS_TipoEmpleado").Value = Dr("DQTipo_Empleado")
                ' ToString turns a DBNull fingerprint into an empty string, so missing fingers are
                ' stored as empty text.
                ARs.Fields("AS_Huella1").Value = Dr("NSH_Huella1").ToString
                ARs.Fields("AS_Huella2").Value = Dr("NSH_Huella2").ToString
                ARs.Fields("AS_Huella3").Value = Dr("NSH_Huella3").ToString
                ARs.Fields("AS_Huella4").Value = Dr("NSH_Huella4").ToString
                ARs.Fields("AS_Huella5").Value = Dr("NSH_Huella5").ToString
                ARs.Fields("AS_Huella6").Value = Dr("NSH_Huella6").ToString
                ARs.Fields("AS_Huella7").Value = Dr("NSH_Huella7").ToString
                ARs.Fields("AS_Huella8").Value = Dr("NSH_Huella8").ToString
                ARs.Fields("AS_Huella9").Value = Dr("NSH_Huella9").ToString
                ARs.Fields("AS_Huella10").Value = Dr("NSH_Huella10").ToString
                ' Imported employees always get status 1 and the company value held in NTienda.
                ARs.Fields("AS_Status").Value = 1
                ARs.Fields("AS_Empresa").Value = NTienda
                ARs.Update()
                ACn.Close()

                ' An employee with no photo on the server gets none on disk. The C:\Empleados folder
                ' must already exist, and the file takes the server id as its name.
                If Not IsDBNull(Dr("DQImagen")) Then
                    Dim Bytes() As Byte = CType(Dr("DQImagen"), Byte())
                    Dim Img As Image

                    Dim ms As New System.IO.MemoryStream(Bytes)
                    Img = Image.FromStream(ms)
                    Img.Save("C:\Empleados\" & Dr("DQId_Empleado").ToString & ".jpg")
                    Img.Dispose()
                    ms.Dispose()
                End If

                CnAcc.Close()

            End While

            Cmd.Parameters.Clear()
        Finally
            CnMsql.Close()
        End Try

        CnMsql.Open()
        ' Each schedule row becomes one parameterized insert with its own open and close of CnAcc;
        ' for example, five day rows give five inserts. All three values are passed as strings.
        Cmd.CommandText = "SELECT NSH_IdTrab,NSH_IdDia,NSH_Horario FROM NS_HorariosTrab  INNER JOIN NS_Empleados ON NS_Empleados.DQId_Empleado=NSH_IdTrab  WHERE DQId_Empleado=@IdEmpleado"
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@IdEmpleado", TextBox3.Text)
        Cmd.Connection = CnMsql
        Dr = Cmd.ExecuteReader
        While Dr.Read
            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "INSERT INTO AS_HorariosTrab(ATH_IdEmpleado,ATH_NDia,ATH_Horario)VALUES(?,?,?);"
            CmdAcc.Parameters.Clear()
            CmdAcc.Parameters.AddWithValue("@IdEmpleado", Dr("NSH_IdTrab").ToString)
            CmdAcc.Parameters.AddWithValue("@NDia", Dr("NSH_IdDia").ToString)
            CmdAcc.Parameters.AddWithValue("@Horario", Dr("NSH_Horario").ToString)
            CmdAcc.ExecuteNonQuery()
            CmdAcc.Parameters.Clear()
            CnAcc.Close()
        End While
        Cmd.Parameters.Clear()
        CnMsql.Close()

        MsgBox("Se ha importado el usuario correctamente", vbInformation, Letrero)

        ' Clearing the boxes forces a new lookup before the next import, because Button2 refuses
        ' an empty TextBox2.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""


    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' The keystroke is suppressed whenever NumerosLetras returns True.
        e.Handled = NumerosLetras(Asc(e.KeyChar), Button2)
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Clearing first means an empty or unmatched key leaves TextBox2 and TextBox3 blank, which
        ' blocks the import.
        TextBox3.Text = ""
        TextBox2.Text = ""
        If Trim$(TextBox1.Text) = "" Then Exit Sub
        CnMsql.Open()
        ' The join with NS_TipoEmpleados supplies the meal and working-hour values from the
        ' employee's type.
        Cmd.CommandText = "SELECT * FROM NS_Empleados INNER JOIN NS_Huellas on NS_Huellas.NSH_IdEmpleado=NS_Empleados.DQId_Empleado  INNER JOIN NS_TipoEmpleados ON NS_TipoEmpleados.TE_Id=NS_Empleados.DQTipo_Empleado  WHERE DQClaveEmp=@ClaveEmp"
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@ClaveEmp", TextBox1.Text)
        Cmd.Connection = CnMsql
        Dr = Cmd.ExecuteReader
        ' If several rows match the key, each one overwrites the boxes, so the last row read is
        ' what stays shown.
        While Dr.Read
            TextBox2.Text = Dr("DQNombre").ToString & " " & Dr("DQApaterno").ToString & " " & Dr("DQAmaterno").ToString
            TextBox3.Text = Dr("DQId_Empleado").ToString
            Txt_Comidas.Text = Dr("TE_Come").ToString
            Txt_TiempoComida.Text = Dr("TE_TiempoComida").ToString
            Txt_TiempoTrabajo.Text = Dr("TE_HorasXTrabajar").ToString
        End While
        Dr.Close()
        Cmd.Parameters.Clear()
        CnMsql.Close()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
