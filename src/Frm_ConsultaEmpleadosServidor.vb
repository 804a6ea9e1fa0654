''' <summary>
''' Searches active employees in NS_Empleados through the shared CnMsql connection and hands the
''' double-clicked row back to the import form. Enter or Down in the search box fires Button1, which
''' fills Dg1 with id, key and full name. Load builds those three columns, and the double-click
''' handler reads them by position when Form_Actual says the caller is the import screen.
''' </summary>
Public Class Frm_ConsultaEmpleadosServidor

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter runs the search instead of reaching the box; other keys are kept or dropped
        ' according to NumerosLetras.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Button1.PerformClick()
        Else
            e.Handled = NumerosLetras(Asc(e.KeyChar), Button1)
        End If
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If e.KeyCode = Keys.Down Then
            Button1.PerformClick()
            Me.Dg1.Focus()
        End If
    End Sub

    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Consulta As String
        If Trim(TextBox1.Text) = "" Then
            ' With an empty box every active employee is listed; concat joins first name and both
            ' surnames with single spaces.
            Consulta = "SELECT DQId_Empleado,DQClaveEmp,concat(DQNombre,' ',DQAPaterno,' ',DQAMaterno) FROM NS_Empleados WHERE DQStatus=1"
        Else
            Consulta = "SELECT DQId_Empleado,DQClaveEmp,concat(DQNombre,' ',DQAPaterno,' ',DQAMaterno) FROM NS_Empleados WHERE (DQClaveEmp like @Buscar or DQNombre like @Buscar or DQAPaterno like @Buscar or DQAMaterno like @Buscar) AND DQStatus=1"
        End If
        Dg1.Rows.Clear()
        CnMsql.Open()
        Try
            Cmd.CommandText = Consulta
            Cmd.Connection = CnMsql
            ' The shared Cmd may still carry parameters from another query, so they are cleared
            ' before binding.
            Cmd.Parameters.Clear()
            If Trim(TextBox1.Text) <> "" Then
                ' One named parameter serves all four LIKE tests, so only one value is added,
                ' wrapped in wildcards.
                Cmd.Parameters.AddWithValue("@Buscar", "%" & TextBox1.Text & "%")
            End If
            Dr = Cmd.ExecuteReader
            Do While Dr.Read()
                Me.Dg1.Rows.Add(Dr(0).ToString, Dr(1).ToString, Dr(2).ToString)
            Loop
            Cmd.Parameters.Clear()
        Finally
            ' Closing in Finally keeps the shared connection reusable after a failed query.
            CnMsql.Close()
        End Try
    End Sub

    Private Sub Frm_ConsultaEmpleadosServidor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dg1.Rows.Clear()
        Dg1.Columns.Clear()
        Dg1.Columns.Add("IdEmp", "ID")
        Dg1.Columns.Add("ClaveEmp", "CLAVE")
        Dg1.Columns.Add("NombreEmp", "NOMBRE")
    End Sub

    Private Sub Dg1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.CellDoubleClick
        ' Row -1 is the header row and has no data.
        If e.RowIndex < 0 Then Exit Sub
        ' Only the import caller is handled; for any other Form_Actual the window stays open.
        ' Cells 1, 2 and 0 hold key, full name and id.
        If Form_Actual = "ImportarTrabajador" Then
            Frm_ImportarTrabajador.TextBox1.Text = Dg1.Rows(e.RowIndex).Cells(1).Value
            Frm_ImportarTrabajador.TextBox2.Text = Dg1.Rows(e.RowIndex).Cells(2).Value
            Frm_ImportarTrabajador.TextBox3.Text = Dg1.Rows(e.RowIndex).Cells(0).Value
            Me.Close()
        End If
    End Sub
End Class
