''' <summary>
''' Deactivates an employee in two databases after the user confirms. Leaving TextBox1 looks up an
''' active employee by AS_CveEmp through CnAcc, putting the full name in TextBox2 and the AS_Id in
''' TextBox3. Button2 uses that id to set the status to 0 in AS_Empleados through CnAcc, then in
''' NS_Empleados through CnMsql. Button1 opens Frm_ConsultaEmpleados and sets the shared Form_Actual
''' and Opcion_Actual values before loading and showing it.
''' </summary>
Public Class Frm_BajaEmpleados
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim Mensaje As String
        ' The check is on TextBox2, the name the lookup fills, not on the typed key. A key that
        ' matched no active employee leaves it blank, so no update runs.
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Primero ingrese el trabajador que desea dar de baja", vbInformation, Letrero)
            Enfoca(TextBox1)
        Else
            Mensaje = MsgBox("Realmente desea dar de baja a " & TextBox2.Text & "?", vbYesNo, Letrero)
            ' Answering No leaves both databases untouched.
            If Mensaje = vbNo Then Exit Sub
            CnAcc.Open()
            Try
                ' The id comes from TextBox3, set by the lookup. This update finishes and its
                ' connection closes before the second database is opened.
                CmdAcc.CommandText = "UPDATE  AS_Empleados SET AS_Status=0 WHERE AS_Id=" & TextBox3.Text & ";"
                CmdAcc.Connection = CnAcc
                CmdAcc.ExecuteNonQuery()
            Finally
                CnAcc.Close()
            End Try

            CnMsql.Open()
            Try
                ' The same Access id is used as DQId_Empleado in the second table.
                Cmd.CommandText = "UPDATE  NS_Empleados SET DQStatus=0 WHERE DQId_Empleado=" & TextBox3.Text & ";"
                Cmd.Connection = CnMsql
                Cmd.ExecuteNonQuery()
            Finally
                CnMsql.Close()
            End Try

            ' All three boxes are cleared so a later click cannot reuse the id of the employee
            ' just deactivated.
            Me.TextBox1.Text = ""
            Me.TextBox2.Text = ""
            Me.TextBox3.Text = ""
            MsgBox("Se ha dado de baja al empleado correctamente", vbInformation, Letrero)
            Enfoca(TextBox1)
        End If
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        e.Handled = NumerosLetras(Asc(e.KeyChar), Button2)
    End Sub
    Private Sub TextBox1_LostFocus(sender As Object, e As System.EventArgs) Handles TextBox1.LostFocus
        ' The name is cleared first, so a blank or unmatched key leaves Button2's check failing.
        Me.TextBox2.Text = ""
        If Trim(TextBox1.Text) = "" Then Exit Sub
        CnAcc.Open()
        Try
            ' Quotes are doubled inside the literal. Only rows with AS_Status=1 are read, so an
            ' employee already deactivated is not found.
            CmdAcc.CommandText = "SELECT AS_Nombre,AS_Paterno,AS_Materno,AS_Id FROM AS_Empleados WHERE AS_CveEmp='" & Replace(Me.TextBox1.Text, "'", "''") & "' AND AS_Status=1;"
            CmdAcc.Connection = CnAcc
            DrAcc = CmdAcc.ExecuteReader()
            ' If several rows match, the last one read fills the boxes.
            Do While DrAcc.Read()
                Me.TextBox2.Text = DrAcc.Item("AS_Nombre").ToString & " " & DrAcc.Item("AS_Paterno").ToString & " " & DrAcc.Item("AS_Materno").ToString
                TextBox3.Text = DrAcc.Item("AS_Id").ToString
            Loop
        Finally
            CnAcc.Close()
        End Try
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Form_Actual = "BajaEmpleado"
        Opcion_Actual = "ConsultaEmpleados"
        ' The click runs before Show, so the list is filled when the form appears.
        Frm_ConsultaEmpleados.Button1.PerformClick()
        Frm_ConsultaEmpleados.Show()
    End Sub
End Class
