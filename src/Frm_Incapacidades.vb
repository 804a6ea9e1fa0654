''' <summary>
''' Registers an incapacity period for an employee after looking up the employee and the incapacity
''' type. When TextBox1 loses focus, its employee key is looked up on CnAcc, filling the name in
''' TextBox2 and the internal id in Txt_IdEmpleado. In the same way, the type code in TextBox4 fills
''' the description in TextBox3 and the days and hours boxes. Button3 checks these fields and the
''' M1/M2 dates, and refuses to save if Cn already holds an active record for the employee.
''' Otherwise it runs one INSERT text on Cn and then on CnAcc.
''' </summary>
Public Class Frm_Incapacidades

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: the name, the type description, both dates, then the date
    ''' order, and finally the duplicate check. Each failed check shows a message, moves focus and
    ''' exits before anything is written. TextBox2 and TextBox3 are filled only by the LostFocus
    ''' lookups, so an empty box means no match was found.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Trim(Me.TextBox2.Text) = "" Then
            MsgBox("Primero ingrese el trabajador", MsgBoxStyle.Information, Letrero)
            Funciones.Enfoca(Me.TextBox1)
            Exit Sub
        End If
        If Trim(Me.TextBox3.Text) = "" Then
            MsgBox("Primero ingrese el trabajador", MsgBoxStyle.Information, Letrero)
            Funciones.Enfoca(Me.TextBox4)
            Exit Sub
        End If

        If Not IsDate(Me.M1.Text) Then
            MsgBox("Fecha inicial incorrecta,verifique", MsgBoxStyle.Information, Letrero)
            Funciones.Enfoca(Me.M1)
            Exit Sub
        End If

        If Not IsDate(M2.Text) Then
            MsgBox("Fecha final incorrecta,verifique", MsgBoxStyle.Information, Letrero)
            Funciones.Enfoca(Me.M2)
            Exit Sub
        End If

        ' Both texts are compared as parsed dates, not as strings. A start on day 10 with an end
        ' on day 5 of the same month stops here.
        If CDate(M1.Text) > CDate(M2.Text) Then
            MsgBox("La fecha Inicial es mayor a la fecha final, verifique", MsgBoxStyle.Information, Letrero)
            Funciones.Enfoca(Me.M1)
            Exit Sub
        End If

        ' Any row with NSI_Status=1 for this id blocks a new record, whatever its dates. The read
        ' loop only sets a flag. An empty id box gives Val 0.
        Dim sql As String = "SELECT * FROM NS_Incapacidades WHERE NSI_IdEmpleado=" & Val(Txt_IdEmpleado.Text) & " AND NSI_Status=1"
        Dim Existe As Integer = 0

        Cn.Open()
        Try
            Cmd.Connection = Cn
            Cmd.CommandText = sql
            Dr = Cmd.ExecuteReader

            Do While Dr.Read
                Existe = 1
            Loop
        Finally
            Cn.Close()
        End Try

        If Existe = 1 Then
            MsgBox("El empleado registrado, ya cuenta con una incapacidad asignada,verifique", MsgBoxStyle.Information, Letrero)
            Funciones.Enfoca(Me.TextBox1)
            Exit Sub
        End If

        ' Formatting the dates as "yyyy-MM-dd" writes them the same way whatever the machine's
        ' date culture is.
        Dim Desde As Date = CDate(Me.M1.Text)
        Dim Hasta As Date = CDate(Me.M2.Text)

        sql = "INSERT INTO  NS_Incapacidades(NSI_IdEmpleado,NSI_TipoIncapacidad,NSI_FechaInicial,NSI_FechaFinal,NSI_FechaReg,NSI_Status)" & _
              "VALUES(" & Val(Txt_IdEmpleado.Text) & "," & Val(TextBox4.Text) & ",'" & Desde.ToString("yyyy-MM-dd") & "','" & Hasta.ToString("yyyy-MM-dd") & "',now(),1);"


        ' The same SQL text runs on Cn and then on CnAcc. The CnAcc insert runs only if the Cn
        ' insert did not throw.
        Cn.Open()
        Cmd.Connection = Cn
        Cmd.CommandText = sql
        Cmd.ExecuteNonQuery()
        Cn.Close()

        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = sql
        CmdAcc.ExecuteNonQuery()
        CnAcc.Close()

        MsgBox("Se ha registrado la incapacidad correctamente", MsgBoxStyle.Information, Letrero)
        ' Txt_IdEmpleado and the days and hours boxes keep their values; only these inputs are
        ' cleared.
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""

        Me.M1.Text = ""
        Me.M2.Text = ""

    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Setting e.Handled to True drops the key. The choice is left to Funciones.NumerosLetras,
        ' which also receives TextBox4.
        e.Handled = Funciones.NumerosLetras(Asc(e.KeyChar), Me.TextBox4)
    End Sub

    Private Sub TextBox1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LocationChanged

    End Sub

    ''' <summary>
    ''' The name is cleared first, so a key with no active match leaves TextBox2 empty and Button3
    ''' rejects the form. Single quotes are doubled before the key is put into the SQL literal. If
    ''' several rows match, the last one read wins.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        TextBox2.Text = ""
        If Trim(Me.TextBox1.Text) <> "" Then
            Dim sql As String = "SELECT AS_Id,AS_Nombre + ' ' + AS_Paterno + ' ' + AS_Materno FROM AS_Empleados WHERE AS_CveEmp='" & Replace(Me.TextBox1.Text, "'", "''") & "' AND AS_Status=1"

            CnAcc.Open()
            Try
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = sql
                DrAcc = CmdAcc.ExecuteReader
                Do While DrAcc.Read
                    TextBox2.Text = DrAcc(1).ToString
                    Txt_IdEmpleado.Text = DrAcc(0).ToString
                Loop

            Finally
                CnAcc.Close()
            End Try
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        e.Handled = Funciones.Numeros(Asc(e.KeyChar), Me.TextBox3)
    End Sub

    Private Sub TextBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.LostFocus
        Me.TextBox3.Text = ""
        If Trim(Me.TextBox4.Text) <> "" Then
            ' Val turns the code text into a number, and non-numeric text becomes 0.
            Dim sql As String = "SELECT DTI_Descripcion,DTI_DiasInc,DTI_HorasIncapDiario FROM NS_TipoIncapacidades WHERE DTI_Id=" & Val(Me.TextBox4.Text) & " AND DTI_Status=1"

            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = sql
            DrAcc = CmdAcc.ExecuteReader
            Do While DrAcc.Read
                Me.TextBox3.Text = DrAcc(0).ToString
                ' The days and hours are read by column name, while the description is read by
                ' position 0.
                Me.Txt_DiasIncapacidad.Text = DrAcc("DTI_DiasInc").ToString
                Me.Txt_HorasIncapacidad.Text = DrAcc("DTI_HorasIncapDiario").ToString
            Loop

            CnAcc.Close()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The shared Form_Actual and Opcion_Actual are set before the lookup form's Button1 search
        ' is triggered and the form is shown.
        Form_Actual = "Incapacidades"
        Opcion_Actual = "ConsultaEmpleados"
        Frm_ConsultaEmpleados.Button1.PerformClick()
        Frm_ConsultaEmpleados.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form_Actual = "Incapacidades"
        Opcion_Actual = "ConsultaTipoIncapacidades"
        Frm_IncapacidadesConsultar.Button1.PerformClick()
        Frm_IncapacidadesConsultar.Show()
    End Sub


End Class
