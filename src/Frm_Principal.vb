''' <summary>
''' The application's main window. Its menu items open the other forms. Two menu items instead run
''' CargaR_Registros or CargaR_Anteriores and then confirm with a message captioned Letrero.
''' Punching is done in two steps. First, when TextBox1 loses focus, the employee code in it is
''' looked up through the shared CnAcc, CmdAcc and DrAcc, which fills the name and the id. Then one
''' handler, shared by the eight punch buttons, passes that id, name and code to TransTrabajadores
''' and shows its reply in Label2. The lookup must therefore happen before any button is pressed.
''' </summary>
Public Class Frm_Principal

    Private Sub Mnu_Alta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Alta.Click
        Frm_TrabajadoresAlta.Show()
    End Sub

    Private Sub Mnu_Baja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Baja.Click
        Frm_BajaEmpleados.Show()
    End Sub

    Private Sub Mnu_Importar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Importar.Click
        Frm_ImportarTrabajador.Show()
    End Sub

    Private Sub Mnu_Depurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Depurar.Click
        Frm_Depurar.Show()
    End Sub

    Private Sub Mnu_Incapacidades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Incapacidades.Click
        Frm_Incapacidades.Show()
    End Sub

    Private Sub Mnu_SolicitudPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_SolicitudPago.Click
        Frm_SolicitudPago.Show()
    End Sub

    Private Sub Mnu_CargarAsistencias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_CargarAsistencias.Click
        Frm_CargarAsistenciasAnt.Show()
    End Sub

    Private Sub Mnu_SubirHoy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_SubirHoy.Click
        CargaR_Registros()
        MsgBox("Se han subido los registros de hoy", MsgBoxStyle.Information, Letrero)
    End Sub

    Private Sub Mnu_SubirAnteriores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_SubirAnteriores.Click
        CargaR_Anteriores()
        MsgBox("Se han subido los registros anteriores", MsgBoxStyle.Information, Letrero)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' The Boolean from NumerosLetras becomes e.Handled, so a True result discards the typed
        ' key; Btn_Entrada is passed to it as well.
        e.Handled = NumerosLetras(Asc(e.KeyChar), Btn_Entrada)
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Both boxes are cleared first, so an unknown or inactive code leaves them empty and
        ' Registrar_Click refuses the punch.
        TextBox2.Text = ""
        Txt_IdEmpleado.Text = ""
        If Trim(TextBox1.Text) = "" Then Exit Sub
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        ' The '+' joins the three name parts into one column, and AS_Status=1 keeps inactive
        ' employees out; the ? is bound by position to the value added below.
        CmdAcc.CommandText = "SELECT AS_Id,AS_Nombre + ' ' + AS_Paterno + ' ' + AS_Materno FROM AS_Empleados WHERE AS_CveEmp=? AND AS_Status=1"
        CmdAcc.Parameters.Clear()
        CmdAcc.Parameters.AddWithValue("@CveEmp", TextBox1.Text)
        DrAcc = CmdAcc.ExecuteReader
        ' If several rows matched, the last one read is the one left in the boxes.
        While DrAcc.Read
            TextBox2.Text = DrAcc(1).ToString
            Txt_IdEmpleado.Text = DrAcc(0).ToString
        End While
        ' Emptying the shared command's parameters here means its next user starts with none.
        CmdAcc.Parameters.Clear()
        CnAcc.Close()
    End Sub

    ''' <summary>
    ''' Each button's text is the code TransTrabajadores takes.
    ''' </summary>
    Private Sub Registrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Entrada.Click, Btn_SComer.Click, Btn_RComer.Click, Btn_SComer1.Click, Btn_RComer1.Click, Btn_SPermiso.Click, Btn_RPermiso.Click, Btn_Salida.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Primero ingrese el trabajador", MsgBoxStyle.Information, Letrero)
            Enfoca(TextBox1)
            Exit Sub
        End If
        ' Counting from Monday gives Monday 1 through Sunday 7, so a Wednesday sets 3; it is set
        ' before TransTrabajadores runs.
        DiaActual = Weekday(DateTime.Now, vbMonday)
        ' CLng is given a filled id because the lookup sets the id together with the name that was
        ' just checked.
        Label2.Text = TransTrabajadores(CLng(Txt_IdEmpleado.Text), TextBox2.Text, TextBox1.Text, CType(sender, Button).Text)
    End Sub
End Class
