Imports System.IO

''' <summary>
''' The punches through Globales.TransTrabajadores, on today's row of AS_Registros. Types: 1 eats
''' once (01:00, 08:30 hours), 2 does not eat, 3 eats twice.
''' </summary>
Public Class ChecadasTests
    Inherits Entorno

    ''' <summary>
    ''' Sets the day to 1 so the results do not depend on the weekday on which the tests run.
    ''' </summary>
    Sub New()
        DiaActual = 1
    End Sub

    ''' <summary>Today's row; the times are minutes before now, in the order Entr, SComer, RComer, SComer1, RComer1, SPermiso, RPermiso.</summary>
    Private Shared Sub Registro(ByVal Id As Integer, ParamArray Minutos() As Object)
        ' Only as many columns as there are values are filled, so the missing later punches stay
        ' NULL.
        Dim Columnas = {"ASR_Entr", "ASR_SComer", "ASR_RComer", "ASR_SComer1", "ASR_RComer1", "ASR_SPermiso", "ASR_RPermiso"}.Take(Minutos.Length)
        ' A Nothing value writes NULL, so a gap can be left before a later column; the row starts
        ' pending and not late.
        Local("INSERT INTO AS_Registros(ASR_IdEmp,ASR_Fecha,ASR_Subir,ASR_Retardo," & String.Join(",", Columnas) & ")VALUES(" & Id & ",'" & Today.ToString("yyyy-MM-dd 00:00:00") & "',1,0," &
              String.Join(",", Minutos.Select(Function(M) If(M Is Nothing, "NULL", "'" & Hace(CInt(M)) & "'"))) & ")")
    End Sub

    Private Shared Function Checa(ByVal Id As Integer, ByVal Codigo As String) As String
        ' The name and the code "E" & Id are fixed; only the id and the punch code vary.
        Return TransTrabajadores(Id, "ANA LOPEZ RUIZ", "E" & Id, Codigo)
    End Function

    <Fact>
    Sub EntradaUnaVezAlDiaConSuRetardo()
        Empleado(1, "E1", 1)
        Empleado(2, "E2", 1)
        Empleado(3, "E3", 2)
        ' Employee 2 gets today's row in AS_RegistroAccesos with 23:59:59, and the assertion below
        ' expects that entry not to be marked late, unlike employee 1.
        Local("INSERT INTO AS_RegistroAccesos VALUES(2,'" & Today.ToString("yyyy-MM-dd 00:00:00") & "','23:59:59')")

        Assert.StartsWith("BIENVENIDO HORA:", Checa(1, "ENTRADA"))
        Assert.Equal(1L, Local("SELECT ASR_Retardo FROM AS_Registros WHERE ASR_IdEmp=1 AND ASR_Subir=1"))
        ' A second ENTRADA reports the stored time and adds no row.
        Assert.Equal("YA HABIA REGISTRADO SU ENTRADA A LAS " & CDate(Local("SELECT ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=1")), Checa(1, "ENTRADA"))
        Assert.Equal(1L, Local("SELECT COUNT(*) FROM AS_Registros WHERE ASR_IdEmp=1"))

        Checa(2, "ENTRADA")
        Assert.Equal(0L, Local("SELECT ASR_Retardo FROM AS_Registros WHERE ASR_IdEmp=2"))

        ' A type that does not eat gets its meal filled in at the entry.
        Checa(3, "ENTRADA")
        Assert.StartsWith("YA HABIA REGISTRADO SU SALIDA DE COMER", Checa(3, "SCOMER"))
    End Sub

    <Fact>
    Sub SalidaAComerUnaVezTrasLaEntradaYSinPermisoAbierto()
        Empleado(1, "E1", 1)
        Empleado(2, "E2", 1)
        Assert.Equal("AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE", Checa(1, "SCOMER"))
        Registro(1, 120)
        Assert.StartsWith("BUEN PROVECHO  HORA:", Checa(1, "SCOMER"))
        Assert.StartsWith("YA HABIA REGISTRADO SU SALIDA DE COMER A LAS", Checa(1, "SCOMER"))
        ' Employee 2 left on permission 10 minutes ago without returning, so going out to eat is
        ' refused.
        Registro(2, 120, Nothing, Nothing, Nothing, Nothing, 10)
        Assert.Equal("PRIMERO REGISTRE SU REGRESO DE PERMISO", Checa(2, "SCOMER"))
    End Sub

    <Fact>
    Sub RegresoDeComerTrasElTiempoMinimo()
        Empleado(1, "E1", 1)
        Empleado(2, "E2", 1)
        Empleado(3, "E3", 1)
        ' The employee went out to eat 10 minutes ago, under the 45 minutes required, so
        ' ASR_RComer stays NULL.
        Registro(1, 120, 10)
        Dim Rechazo = Checa(1, "RCOMER")
        Assert.StartsWith("AUN NO PUEDE REGISTRAR SU REGRESO DE COMER", Rechazo)
        Assert.Contains("POR LO MENOS 45", Rechazo)
        Assert.Contains("TIEMPO TANSCURRIDO 10 MINUTOS", Rechazo)
        Assert.Equal(0L, Local("SELECT COUNT(ASR_RComer) FROM AS_Registros"))

        ' 50 minutes away is at least 45, so the return is accepted.
        Registro(2, 120, 50)
        Assert.StartsWith("BUEN PROVECHO REGRESO DE COMER HORA:", Checa(2, "RCOMER"))
        Assert.StartsWith("YA HABIA REGISTRADO SU REGRESO DE COMER A LAS", Checa(2, "RCOMER"))

        Registro(3, 120)
        Assert.Equal("AUN NO HA REGISTRADO SALIDA A COMER", Checa(3, "RCOMER"))
    End Sub

    <Fact>
    Sub SegundaSalidaAComerSoloParaQuienComeDosVeces()
        Empleado(1, "E1", 1)
        Empleado(2, "E2", 3)
        Empleado(3, "E3", 3)
        ' A type 1 employee who has finished the first meal is told that a second one is not
        ' needed.
        Registro(1, 300, 200, 140)
        Assert.Equal("NO NECESITA REGISTRAR SEGUNDA SALIDA A COMER", Checa(1, "SCOMER1"))
        ' The second meal needs the first return first.
        Registro(2, 300, 200)
        Assert.Equal("AUN NO HA REGISTRADO SU PRIMER REGRESO DE COMER", Checa(2, "SCOMER1"))
        Registro(3, 300, 200, 140)
        Assert.StartsWith("BUEN PROVECHO:", Checa(3, "SCOMER1"))
        Assert.StartsWith("YA HABIA REGISTRADO SU SEGUNDA SALIDA A COMER A LAS", Checa(3, "SCOMER1"))
    End Sub

    <Fact>
    Sub SegundoRegresoDeComerTrasSesentaMinutos()
        Empleado(1, "E1", 3)
        Empleado(2, "E2", 3)
        ' A second return 30 minutes after leaving falls short of 60; at 70 minutes the employee
        ' below gets through.
        Registro(1, 400, 300, 240, 30)
        Assert.Contains("60 MINUTOS (TIEMPO TANSCURRIDO 30 MINUTOS)", Checa(1, "RCOMER1"))
        Registro(2, 400, 300, 240, 70)
        Assert.StartsWith("BUEN PROVECHO HORA:", Checa(2, "RCOMER1"))
        Assert.Equal(1L, Local("SELECT COUNT(ASR_RComer1) FROM AS_Registros"))
    End Sub

    <Fact>
    Sub SalidaDePermisoUnaVezYNoDuranteLaComida()
        Empleado(1, "E1", 1)
        Empleado(2, "E2", 1)
        ' Going out to eat without coming back blocks a permission.
        Registro(1, 300, 10)
        Assert.Equal("PRIMERO REGISTRE SU REGRESO DE COMER", Checa(1, "SPERMISO"))
        Registro(2, 300)
        Assert.StartsWith("REGRESE PRONTO,HORA DE SALIDA:", Checa(2, "SPERMISO"))
        Assert.StartsWith("YA HABIA REGISTRADO SU SALIDA DE PERMISO A LAS", Checa(2, "SPERMISO"))
    End Sub

    <Fact>
    Sub RegresoDePermisoQuedaEnLaBitacora()
        Empleado(1, "E1", 1)
        Registro(1, 300)
        Assert.Equal("AUN NO HA REGISTRADO SU SALIDA DE PERMISO,VERIFIQUE", Checa(1, "RPERMISO"))
        Local("UPDATE AS_Registros SET ASR_SPermiso='" & Hace(20) & "'")
        ' The log file is named by month and year and deleted first, so what is read back comes
        ' from this punch alone.
        Dim Bitacora = "C:\Registros\File" & Format(Today, "MMyyyy") & ".mds"
        File.Delete(Bitacora)
        Assert.StartsWith("BIENVENIDO NUEVAMENTE HORA:", Checa(1, "RPERMISO"))
        Assert.StartsWith("YA HABIA REGISTRADO SU REGRESO DE PERMISO A LAS", Checa(1, "RPERMISO"))
        ' The log line is tab-separated and holds "qq", "1" and the UPDATE statement that was run.
        Assert.Contains(vbTab & "qq" & vbTab & "1" & vbTab & "UPDATE AS_Registros SET ASR_RPermiso=", File.ReadAllText(Bitacora))
        ' The first field is a dd/MM/yyyy HH:mm:ss timestamp, expected within the last minute.
        Dim Marca = Date.ParseExact(File.ReadAllText(Bitacora).Split(vbTab)(0), "dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        Assert.InRange(Marca, Now.AddMinutes(-1), Now)
    End Sub

    <Fact>
    Sub SalidaSoloConComidasYPermisoCerradosYLasHorasCumplidas()
        ' Employees 1 to 5 are type 1 and employee 6 is type 3.
        For Id = 1 To 6
            Empleado(Id, "E" & Id, If(Id = 6, 3, 1))
        Next
        Assert.Equal("AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE", Checa(1, "SALIDA"))
        Registro(1, 600)
        Assert.Equal("AUN NO HA REGISTRADO SU SALIDA A COMER", Checa(1, "SALIDA"))
        Registro(2, 600, 300)
        Assert.Equal("AUN NO HA REGISTRADO SU REGRESO DE COMER", Checa(2, "SALIDA"))
        Registro(3, 600, 300, 240, Nothing, Nothing, 60)
        Assert.Equal("AUN NO HA REGISTRADO SU REGRESO DE PERMISO", Checa(3, "SALIDA"))
        ' Entry 300 minutes ago, out at 200 and back at 140 gives 100 + 140 = 240 minutes, or
        ' 04:00:00, short of 08:30.
        Registro(4, 300, 200, 140)
        Assert.StartsWith("AUN NO PUEDE REGISTRAR SALIDA,HORAS X TRABAJAR 08:30:00 HRS." & vbCrLf & "HORAS TRABAJADAS 04:00:00", Checa(4, "SALIDA"))
        ' Type 3 must also close a second meal before leaving.
        Registro(6, 600, 300, 240)
        Assert.Equal("AUN NO HA REGISTRADO SU SEGUNDA SALIDA A COMER", Checa(6, "SALIDA"))
        ' None of the refused exits wrote an ASR_Salida.
        Assert.Equal(0L, Local("SELECT COUNT(ASR_Salida) FROM AS_Registros"))

        ' Entry 600 minutes ago, out at 300 and back at 240 gives 300 + 240 = 540 minutes, or 9
        ' hours, which is at least 8.5, so the exit is accepted.
        Registro(5, 600, 300, 240)
        Assert.StartsWith("HASTA LUEGO HORA:", Checa(5, "SALIDA"))
        Assert.StartsWith("YA HABIA REGISTRADO SU SALIDA A LAS", Checa(5, "SALIDA"))
        Assert.Equal(1L, Local("SELECT COUNT(ASR_Salida) FROM AS_Registros"))
    End Sub
End Class
