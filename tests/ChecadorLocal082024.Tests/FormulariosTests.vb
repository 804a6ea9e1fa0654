''' <summary>The forms driven as a user does, each opened as the program opens it.</summary>
Public Class FormulariosTests
    Inherits Entorno

    <Fact>
    Sub DaDeBajaPorClaveYPorLaBusqueda()
        ' Each employee exists on the server and locally with the same id and clave.
        Dim Id1 = EmpleadoCentral("C1", 1), Id2 = EmpleadoCentral("C2", 1)
        Empleado(Id1, "C1", 1)
        Empleado(Id2, "C2", 1)
        Dim F = Proyecto.Forms.Frm_BajaEmpleados
        F.Show()
        ' Clicking before any clave is entered produces the first expected message.
        F.Button2.PerformClick()
        F.TextBox1.Text = "C1"
        Salir(F.TextBox1)
        Assert.Equal("ANA LOPEZ RUIZ", F.TextBox2.Text)
        ' The confirmation question is answered by the default Yes.
        F.Button2.PerformClick()
        Assert.Equal({"Primero ingrese el trabajador que desea dar de baja", "Realmente desea dar de baja a ANA LOPEZ RUIZ?", "Se ha dado de baja al empleado correctamente"}, Mensajes)

        F.Button1.PerformClick()
        Dim Busqueda = Proyecto.Forms.Frm_ConsultaEmpleados
        Busqueda.Button1.PerformClick()
        ' Only one row is listed after C1 was deactivated, and double-clicking it fills in C2's
        ' id.
        Assert.Equal(1, Busqueda.Dg1.Rows.Count)
        DobleClic(Busqueda.Dg1, 0)
        Assert.Equal(Id2.ToString, F.TextBox3.Text)
        F.Button2.PerformClick()
        Assert.Equal(0L, Local("SELECT SUM(AS_Status) FROM AS_Empleados"))
        ' SQLite's SUM comes back as Long, while MySQL's SUM over integers comes back as Decimal,
        ' hence 0L and CDec with 0D.
        Assert.Equal(0D, CDec(Central("SELECT SUM(DQStatus) FROM NS_Empleados")))
    End Sub

    <Fact>
    Sub ImportaAlEmpleadoConSuTipoDesdeLaBusquedaYLoActualiza()
        Dim Id = EmpleadoCentral("C7", 3)
        Dim F = Proyecto.Forms.Frm_ImportarTrabajador
        F.Show()
        F.Button1.PerformClick()
        Dim Busqueda = Proyecto.Forms.Frm_ConsultaEmpleadosServidor
        ' The partial text "PERE" is expected to find the employee named PEREZ.
        Busqueda.TextBox1.Text = "PERE"
        Busqueda.Button1.PerformClick()
        DobleClic(Busqueda.Dg1, 0)
        Assert.Equal("C7", F.TextBox1.Text)
        F.Button2.PerformClick()
        Assert.Equal({"Se ha importado el usuario correctamente"}, Mensajes)
        Assert.Equal(3L, Local("SELECT AS_TipoEmpleado FROM AS_Empleados WHERE AS_Id=" & Id))
        DiaActual = 1
        ' With day 1 set, these calls run against the schedule rows that were just imported for
        ' that day.
        TransTrabajadores(Id, "LUIS PEREZ GOMEZ", "C7", "ENTRADA")
        Assert.Equal("AUN NO HA REGISTRADO SU PRIMER SALIDA A COMER", TransTrabajadores(Id, "LUIS PEREZ GOMEZ", "C7", "SCOMER1"))

        F.TextBox1.Text = "C7"
        Salir(F.TextBox1)
        F.Button2.PerformClick()
        Assert.Equal("El usuario que intenta importar ya se encuentra registrado,se actualizarán sus datos", Mensajes(1))
        ' The second import updates the employee instead of adding one, so there is still one
        ' employee and the schedule stays at two rows rather than four.
        Assert.Equal(1L, Local("SELECT COUNT(*) FROM AS_Empleados"))
        Assert.Equal(2L, Local("SELECT COUNT(*) FROM AS_HorariosTrab"))

        ' An employee with no photo on the server is imported with the schedule.
        Dim SinFoto = EmpleadoCentral("C8", 1, ConFoto:=False)
        F.TextBox1.Text = "C8"
        Salir(F.TextBox1)
        F.Button2.PerformClick()
        Assert.Equal(2L, Local("SELECT COUNT(*) FROM AS_HorariosTrab WHERE ATH_IdEmpleado=" & SinFoto))
    End Sub

    <Fact>
    Sub DepuraLosEmpleadosDeLaTiendaConSuContrasena()
        ' Otra is moved to company 2, so it is expected to stay out of the download. Id2 has no
        ' photo and is still expected to arrive.
        Dim Id1 = EmpleadoCentral("C1", 1), Id2 = EmpleadoCentral("C2", 3, ConFoto:=False), Otra = EmpleadoCentral("C3", 1)
        Central("UPDATE NS_Empleados SET DQId_Empresa=2 WHERE DQId_Empleado=@p0", Otra)
        Empleado(99, "X", 1)
        Dim F = Proyecto.Forms.Frm_Depurar
        F.Show()
        F.TextBox1.Text = "mala"
        F.Btn_Aceptar.PerformClick()
        ' A wrong password leaves the local store as it was, with only employee 99.
        Assert.Equal(99L, Local("SELECT group_concat(AS_Id) FROM AS_Empleados"))
        F.TextBox1.Text = "<PASSWORD>"
        F.Btn_Aceptar.PerformClick()
        Assert.Equal({"Clave incorrecta,verifique", "Se han descargado los usuarios correctamente"}, Mensajes)
        ' On success, local employee 99 is gone and the two downloaded employees are listed in id
        ' order, with their two schedule rows each making four.
        Assert.Equal(Id1 & "," & Id2, Local("SELECT group_concat(AS_Id) FROM AS_Empleados"))
        Assert.Equal(4L, Local("SELECT COUNT(*) FROM AS_HorariosTrab"))
    End Sub

    <Fact>
    Sub RegistraUnaIncapacidadYRechazaLaSegunda()
        Empleado(4, "E4", 1)
        Dim F = Proyecto.Forms.Frm_Incapacidades
        F.Show()
        F.TextBox1.Text = "E4"
        Salir(F.TextBox1)
        F.Button2.PerformClick()
        Dim Tipos = Proyecto.Forms.Frm_IncapacidadesConsultar
        Tipos.Button1.PerformClick()
        ' Row 1 of the type list carries the "RIESGO DE TRABAJO" type, which the central row
        ' stores as type 2.
        DobleClic(Tipos.Dg1, 1)
        Assert.Equal("RIESGO DE TRABAJO", F.TextBox3.Text)
        F.M1.Text = Today.ToString("dd/MM/yyyy")
        ' An end date one day before the start must be refused before the valid range from today
        ' to six days ahead is saved.
        F.M2.Text = Today.AddDays(-1).ToString("dd/MM/yyyy")
        F.Button3.PerformClick()
        F.M2.Text = Today.AddDays(6).ToString("dd/MM/yyyy")
        F.Button3.PerformClick()
        Assert.Equal({"La fecha Inicial es mayor a la fecha final, verifique", "Se ha registrado la incapacidad correctamente"}, Mensajes)
        Assert.Equal(Today.AddDays(6), Central("SELECT NSI_FechaFinal FROM NS_Incapacidades WHERE NSI_IdEmpleado=4 AND NSI_TipoIncapacidad=2 AND NSI_Status=1"))
        ' Besides the server row, a local row with a registration date is expected.
        Assert.Equal(1L, Local("SELECT COUNT(*) FROM NS_Incapacidades WHERE NSI_IdEmpleado=4 AND NSI_FechaReg IS NOT NULL"))

        F.TextBox1.Text = "E4"
        Salir(F.TextBox1)
        ' A second incapacity on a date inside the first one's range is refused, and the server
        ' keeps a single row.
        F.TextBox4.Text = "1"
        Salir(F.TextBox4)
        F.M1.Text = Today.ToString("dd/MM/yyyy")
        F.M2.Text = Today.ToString("dd/MM/yyyy")
        F.Button3.PerformClick()
        Assert.Equal("El empleado registrado, ya cuenta con una incapacidad asignada,verifique", Mensajes.Last())
        Assert.Equal(1L, Central("SELECT COUNT(*) FROM NS_Incapacidades"))
    End Sub

    <Fact>
    Sub SolicitaUnPagoAtrasadoUnaVezPorDia()
        Empleado(4, "E4", 1)
        Dim F = Proyecto.Forms.Frm_SolicitudPago
        F.Show()
        F.Button3.PerformClick()
        ' The same employee and date are submitted twice. The second attempt is refused, and the
        ' date typed as dd/MM/yyyy is stored as '2026-12-10'.
        For Vez = 1 To 2
            F.TextBox1.Text = "E4"
            Salir(F.TextBox1)
            F.M1.Text = "10/12/2026"
            F.Button3.PerformClick()
        Next
        Assert.Equal({"Primero seleccione el empleado", "Se ha registrado la solicitud de pago correctamente", "Ya existe una solicitud para la fecha y empleado"}, Mensajes)
        Assert.Equal(1L, Central("SELECT COUNT(*) FROM NS_SolicitudPago WHERE NS_Empleado=4 AND NSFecReg='2026-12-10'"))
        F.Button4.PerformClick()
        ' Button4 is expected to close the form, and closing disposes it.
        Assert.True(F.IsDisposed)
    End Sub

    <Fact>
    Sub CargaLasAsistenciasDelRangoConLaContrasenaDeLaTienda()
        ' Records are made for 10, 3 and 1 days ago. The entry is 540 minutes after midnight
        ' (09:00), except one day ago, where 460 minutes gives 07:40; every day leaves at 18:00,
        ' and the server gets a row for each day.
        For Each Dias In {10, 3, 1}
            Dim Dia = Today.AddDays(-Dias)
            Local("INSERT INTO AS_Registros(ASR_IdEmp,ASR_Fecha,ASR_Entr,ASR_Salida)VALUES(4,'" & Dia.ToString("yyyy-MM-dd 00:00:00") & "','" & Dia.AddMinutes(If(Dias = 1, 460, 540)).ToString("yyyy-MM-dd HH:mm:ss") & "','" & Dia.ToString("yyyy-MM-dd 18:00:00") & "')")
            Central("INSERT INTO NS_Registros(NSR_IdTrab,NS_FecReg)VALUES(4,@p0)", Dia)
        Next
        ' A record with no entry, read after one that was on time.
        Local("INSERT INTO AS_Registros(ASR_IdEmp,ASR_Fecha,ASR_SComer)VALUES(5,'" & Today.AddDays(-1).ToString("yyyy-MM-dd 00:00:00") & "','" & Today.AddDays(-1).ToString("yyyy-MM-dd 14:00:00") & "')")
        Central("INSERT INTO NS_Registros(NSR_IdTrab,NS_FecReg)VALUES(5,@p0)", Today.AddDays(-1))
        ' Weekday with vbMonday numbers Monday 1 through Sunday 7, so this 07:15 schedule applies
        ' to the day three days ago.
        Local("INSERT INTO AS_HorariosTrab VALUES(4," & Weekday(Today.AddDays(-3), vbMonday) & ",'07:15:00')")
        Dim F = Proyecto.Forms.Frm_CargarAsistenciasAnt
        F.Show()
        F.TextBox1.Text = "mala"
        F.Button1.PerformClick()
        F.TextBox1.Text = ContraTienda
        ' The range runs from one day ago down to three days ago. The record from ten days ago
        ' falls outside it, and its server row keeps a null exit.
        F.M1.Text = Today.AddDays(-1).ToString("dd/MM/yyyy")
        F.M2.Text = Today.AddDays(-3).ToString("dd/MM/yyyy")
        F.Button1.PerformClick()
        Assert.Equal({"Contraseña incorrecta,verifique", "se ha cargado la informacion"}, Mensajes)
        Assert.Equal("07:15:00,08:00:00", Central("SELECT group_concat(NS_HoraEntrada ORDER BY NS_FecReg) FROM NS_Registros WHERE NS_Asistencia=1 AND NS_TiendaRegistro=1 AND HOUR(NS_Salida)=18"))
        Assert.Equal(DBNull.Value, Central("SELECT NS_Salida FROM NS_Registros WHERE NS_FecReg=@p0", Today.AddDays(-10)))
        ' Ordered by date, the day three days ago is not punctual and the day one day ago is
        ' punctual. Employee 5, who has no entry, is expected to be marked not punctual.
        Assert.Equal("0,1", Central("SELECT group_concat(NS_Puntual ORDER BY NS_FecReg) FROM NS_Registros WHERE NS_Asistencia=1"))
        Assert.Equal(0, Central("SELECT NS_Puntual FROM NS_Registros WHERE NSR_IdTrab=5"))
    End Sub
End Class
