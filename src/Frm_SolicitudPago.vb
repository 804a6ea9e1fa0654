''' <summary>
''' Windows form that records a payment request for an employee on a given date. Leaving the
''' employee-code box looks up an active employee and fills the name and id boxes, while Button1
''' opens an employee search form instead. Button3 requires a name and a valid date, queries for an
''' existing request with that employee id and date, and inserts one only when none is found, then
''' clears the form.
''' </summary>
Public Class Frm_SolicitudPago

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' The keystroke is discarded whenever NumerosLetras returns True for its character code
        ' and M1.
        e.Handled = NumerosLetras(Asc(e.KeyChar), Me.M1)
    End Sub

    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        ' Clearing the name first leaves it blank when no active employee matches, which Button3
        ' treats as no employee selected.
        TextBox2.Text = ""
        If Trim(TextBox1.Text) <> "" Then
            Dim Sql As String
            ' Doubled single quotes keep the typed code inside the string literal, and the name is
            ' built from three parts joined by spaces.
            Sql = "SELECT AS_Id,AS_Nombre + ' ' + AS_Paterno + ' ' + AS_Materno FROM AS_Empleados WHERE AS_CveEmp='" & Replace(TextBox1.Text, "'", "''") & "' AND AS_Status=1"
            CnAcc.Open()
            Try
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = Sql
                DrAcc = CmdAcc.ExecuteReader
                ' If several rows match, the last row read wins.
                While DrAcc.Read
                    TextBox2.Text = DrAcc.Item(1).ToString
                    Txt_IdEmpleado.Text = DrAcc.Item(0).ToString
                End While
            Finally
                CnAcc.Close()
            End Try
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The shared values are set before the search form's Button1 click runs, so that click
        ' already sees them.
        Form_Actual = "SPagoAtrasado"
        Opcion_Actual = "ConsultaEmpleados"
        Frm_ConsultaEmpleados.Button1.PerformClick()
        Frm_ConsultaEmpleados.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Encontro As Integer = 0
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Primero seleccione el empleado", MsgBoxStyle.Information, Letrero)
            TextBox1.Focus()
        Else
            If Not IsDate(M1.Text) Then
                MsgBox("Primero ingrese la fecha de solicitud", MsgBoxStyle.Information, Letrero)
                M1.Focus()
            Else
                Dim Fecha1 As Date = CDate(M1.Text)
                Cmd.CommandText = "SELECT NS_Id FROM NS_SolicitudPago WHERE NS_Empleado=@Empleado AND NSFecReg=@Fecha"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Empleado", Txt_IdEmpleado.Text)
                ' A date typed without a time is sent with time 00:00:00, so the check matches
                ' only requests stored with that exact timestamp.
                Cmd.Parameters.AddWithValue("@Fecha", Fecha1.ToString("yyyy-MM-dd HH:mm:ss"))
                Cn.Open()
                Try
                    Cmd.Connection = Cn
                    Dr = Cmd.ExecuteReader
                    ' Any returned row marks a duplicate, and its content is not used.
                    Do While Dr.Read
                        Encontro = 1
                    Loop
                Finally
                    Cn.Close()
                End Try

                If Encontro = 1 Then
                    MsgBox("Ya existe una solicitud para la fecha y empleado", MsgBoxStyle.Information, Letrero)
                    TextBox1.Focus()
                    Exit Sub
                End If

                ' The request is recorded with the same values the duplicate check used.
                Cmd.CommandText = "INSERT INTO NS_SolicitudPago(NS_Empleado,NSFecReg)VALUES(@Empleado,@Fecha)"
                Cn.Open()
                Cmd.ExecuteNonQuery()
                Cn.Close()
                ' Clearing the parameters here means the shared command carries none into later
                ' use.
                Cmd.Parameters.Clear()
                MsgBox("Se ha registrado la solicitud de pago correctamente", MsgBoxStyle.Information, Letrero)
                TextBox1.Text = ""
                TextBox2.Text = ""
                Txt_IdEmpleado.Text = ""
                M1.Text = ""
            End If
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
