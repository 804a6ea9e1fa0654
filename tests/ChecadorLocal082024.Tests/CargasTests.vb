Imports System.IO

''' <summary>The uploads to NS_Registros through Insertar_Registros1, and Agregar's copy of a central employee.</summary>
Public Class CargasTests
    Inherits Entorno

    ''' <summary>
    ''' Inserts one pending row (ASR_Subir=1) for that day, with entry at 08:00, exit at 17:00 and
    ''' ASR_Retardo=1.
    ''' </summary>
    Private Shared Sub Registro(ByVal Id As Integer, ByVal Dia As Date)
        Local("INSERT INTO AS_Registros(ASR_IdEmp,ASR_Fecha,ASR_Entr,ASR_Salida,ASR_Subir,ASR_Retardo)VALUES(" & Id & ",'" & Dia.ToString("yyyy-MM-dd 00:00:00") & "','" &
              Dia.ToString("yyyy-MM-dd 08:00:00") & "','" & Dia.ToString("yyyy-MM-dd 17:00:00") & "',1,1)")
    End Sub

    <Fact>
    Sub SubeLosRegistrosDeHoyUnaSolaVez()
        Empleado(5, "E5", 1)
        Registro(5, Today)
        Dim F = Proyecto.Forms.Frm_Principal
        F.Show()
        ' PerformClick runs the menu handler, so the upload and its message both happen.
        F.Mnu_SubirHoy.PerformClick()
        Assert.Equal({"Se han subido los registros de hoy"}, Mensajes)
        ' Checks that the row arrived for today with entry at 08:00, store 1, no meal time and the
        ' late flag carried over.
        Assert.Equal(Today.AddHours(8), Central("SELECT NS_Entrada FROM NS_Registros WHERE NSR_IdTrab=5 AND NS_FecReg=CURDATE() AND NS_SComer IS NULL AND NS_TiendaRegistro=1 AND NS_Retardo=1"))
        Assert.Equal(Today.AddHours(17), Central("SELECT NS_Salida FROM NS_Registros"))
        Assert.Equal(0L, Local("SELECT ASR_Subir FROM AS_Registros"))

        ' After the central copy is deleted, a second upload adds nothing, because the local row
        ' is no longer pending.
        Central("DELETE FROM NS_Registros")
        CargaR_Registros()
        Assert.Equal(0L, Central("SELECT COUNT(*) FROM NS_Registros"))
    End Sub

    <Fact>
    Sub SubeLosDiasAnterioresSinElTipoSeis()
        Empleado(5, "E5", 1)
        Empleado(6, "E6", 6)
        Registro(5, Today.AddDays(-1))
        Registro(6, Today.AddDays(-1))
        Registro(5, Today)
        ' A central row for yesterday already holds entry 09:00; the upload must update it to
        ' 08:00 rather than add a second row.
        Central("INSERT INTO NS_Registros(NSR_IdTrab,NS_FecReg,NS_Entrada)VALUES(5,@p0,@p1)", Today.AddDays(-1), Today.AddDays(-1).AddHours(9))
        ' With the server out of reach the row stays pending for the next run.
        Cn.ConnectionString = CadConex.Replace("port=3306", "port=1")
        CargaR_Anteriores()
        ' All 3 rows are still pending after the failed run.
        Assert.Equal(3L, Local("SELECT SUM(ASR_Subir) FROM AS_Registros"))
        Cn.ConnectionString = CadConex
        CargaR_Anteriores()
        Assert.Equal(Today.AddDays(-1).AddHours(8), Central("SELECT NS_Entrada FROM NS_Registros WHERE NSR_IdTrab=5 AND NS_FecReg=@p0", Today.AddDays(-1)))
        Assert.Equal(1L, Central("SELECT COUNT(*) FROM NS_Registros"))
        ' 2 rows remain pending: today's row, which is not an earlier day, and employee 6's row,
        ' since type 6 is not uploaded, as the next assertion confirms.
        Assert.Equal(2L, Local("SELECT SUM(ASR_Subir) FROM AS_Registros"))
        Assert.Equal(1L, Local("SELECT ASR_Subir FROM AS_Registros WHERE ASR_IdEmp=6"))
    End Sub

    <Fact>
    Sub AgregarCopiaAlEmpleadoConHuellasHorarioYFoto()
        Dim Id = EmpleadoCentral("C1", 3)
        ' The photo is deleted first, so its existence at the end shows that Agregar wrote it.
        File.Delete("C:\Empleados\" & Id & ".jpg")
        Dim SinFoto = EmpleadoCentral("C2", 1, ConFoto:=False)
        Agregar(SinFoto)
        ' An employee without a photo is still copied with two schedule rows.
        Assert.Equal(2L, Local("SELECT COUNT(*) FROM AS_HorariosTrab WHERE ATH_IdEmpleado=" & SinFoto))
        Agregar(Id)
        ' The expected values are the code, the type, both fingerprint fields (the second one
        ' empty), the status and the company.
        Assert.Equal("C1|3|H1||1|1", Local("SELECT AS_CveEmp||'|'||AS_TipoEmpleado||'|'||AS_Huella1||'|'||AS_Huella2||'|'||AS_Status||'|'||AS_Empresa FROM AS_Empleados WHERE AS_Id=" & Id))
        Assert.Equal("1 09:00:00,2 10:00:00", Local("SELECT group_concat(ATH_NDia||' '||ATH_Horario) FROM AS_HorariosTrab WHERE ATH_IdEmpleado=" & Id))
        Assert.True(File.Exists("C:\Empleados\" & Id & ".jpg"))
    End Sub
End Class
