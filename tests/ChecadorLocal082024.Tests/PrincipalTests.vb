''' <summary>
''' Drives the main form as a user does. The first test checks that an unknown clave gives one
''' message and leaves Label2 blank; a known clave fills in the name when the box is left, entry and
''' lunch buttons show their greetings, DiaActual is set to today's Monday-based weekday, and one
''' lunch record is stored. The second test clicks seven menu items, finds each form open by name,
''' and then expects the two upload items' messages in order.
''' </summary>
Public Class PrincipalTests
    Inherits Entorno

    <Fact>
    Sub ElPanelRegistraLaChecadaDeLaClave()
        Empleado(7, "E7", 1)
        Dim F = Proyecto.Forms.Frm_Principal
        F.Show()
        F.TextBox1.Text = "NOEXISTE"
        Salir(F.TextBox1)
        F.Btn_Entrada.PerformClick()
        Assert.Equal({"Primero ingrese el trabajador"}, Mensajes)
        Assert.Equal("", F.Label2.Text)

        F.TextBox1.Text = "E7"
        Salir(F.TextBox1)
        Assert.Equal("ANA LOPEZ RUIZ", F.TextBox2.Text)
        F.Btn_Entrada.PerformClick()
        Assert.StartsWith("BIENVENIDO HORA:", F.Label2.Text)
        Assert.Equal(CLng(Weekday(Now, vbMonday)), CLng(DiaActual))
        F.Btn_SComer.PerformClick()
        Assert.StartsWith("BUEN PROVECHO", F.Label2.Text)
        Assert.Equal(1L, Local("SELECT COUNT(*) FROM AS_Registros WHERE ASR_IdEmp=7 AND ASR_SComer IS NOT NULL"))
    End Sub

    <Fact>
    Sub CadaMenuAbreSuFormulario()
        Dim F = Proyecto.Forms.Frm_Principal
        F.Show()
        For Each Opcion In {F.Mnu_Alta, F.Mnu_Baja, F.Mnu_Importar, F.Mnu_Depurar, F.Mnu_Incapacidades, F.Mnu_SolicitudPago, F.Mnu_CargarAsistencias}
            Opcion.PerformClick()
        Next
        Dim Abiertas = Application.OpenForms.Cast(Of Form).Select(Function(A) A.Name).ToList()
        For Each Nombre In {"Frm_TrabajadoresAlta", "Frm_BajaEmpleados", "Frm_ImportarTrabajador", "Frm_Depurar", "Frm_Incapacidades", "Frm_SolicitudPago", "Frm_CargarAsistenciasAnt"}
            Assert.Contains(Nombre, Abiertas)
        Next
        F.Mnu_SubirHoy.PerformClick()
        F.Mnu_SubirAnteriores.PerformClick()
        Assert.Equal({"Se han subido los registros de hoy", "Se han subido los registros anteriores"}, Mensajes)
    End Sub
End Class
