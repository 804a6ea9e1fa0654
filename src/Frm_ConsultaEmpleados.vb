''' <summary>
''' Searches active employees by key or name fragment and lets the user pick one by double-click,
''' copying its id, key and full name into another form chosen by the shared Form_Actual value.
''' Pressing Enter or Down in the search box triggers Button1, which refills Dg1 through the shared
''' CmdAcc command and CnAcc connection. Load must build the three columns first, because Button1
''' adds rows by position and the double-click handler reads cells 0 to 2.
''' </summary>
Public Class Frm_ConsultaEmpleados
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (code 13) is marked handled so it is not typed into the box, and runs the search
        ' instead; any other key is kept or dropped according to the result of NumerosLetras.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Button1.PerformClick()
        Else
            e.Handled = NumerosLetras(Asc(e.KeyChar), Button1)
        End If
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        ' Down arrow runs the search and moves focus into the grid, so the user can step straight
        ' into the results.
        If e.KeyCode = Keys.Down Then
            Button1.PerformClick()
            Me.Dg1.Focus()
        End If
    End Sub

    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Consulta As String
        ' Wraps the text in wildcards so a match anywhere in a field counts, e.g. "lo" becomes
        ' "%lo%".
        Dim Buscar As String = "%" & TextBox1.Text & "%"
        ' A blank or all-space box lists every active employee and binds no parameters.
        If Trim(TextBox1.Text) = "" Then
            Consulta = "SELECT AS_Id,AS_CveEmp,AS_Nombre + ' ' + AS_Paterno + ' ' + AS_Materno FROM AS_Empleados WHERE AS_Status=1"
        Else
            Consulta = "SELECT AS_Id,AS_CveEmp,AS_Nombre + ' ' + AS_Paterno + ' ' + AS_Materno FROM AS_Empleados WHERE (AS_CveEmp like ? or AS_Nombre like ? or AS_Paterno like ? or AS_Materno like ?) AND AS_Status=1"
        End If
        Dg1.Rows.Clear()
        CnAcc.Open()
        Try
            CmdAcc.CommandText = Consulta
            CmdAcc.Connection = CnAcc
            ' Parameters are cleared first because CmdAcc is shared and may still hold values from
            ' another query.
            CmdAcc.Parameters.Clear()
            ' The ? markers are positional, so the four values bind in the order they are added;
            ' all four carry the same pattern.
            If Trim(TextBox1.Text) <> "" Then
                CmdAcc.Parameters.AddWithValue("@CveEmp", Buscar)
                CmdAcc.Parameters.AddWithValue("@Nombre", Buscar)
                CmdAcc.Parameters.AddWithValue("@Paterno", Buscar)
                CmdAcc.Parameters.AddWithValue("@Materno", Buscar)
            End If
            DrAcc = CmdAcc.ExecuteReader
            Do While DrAcc.Read()
                Me.Dg1.Rows.Add(DrAcc(0).ToString, DrAcc(1).ToString, DrAcc(2).ToString)
            Loop
            CmdAcc.Parameters.Clear()
        Finally
            ' The connection is closed even if the query throws, so the next Open on the shared
            ' connection is not refused.
            CnAcc.Close()
        End Try
    End Sub

    Private Sub Frm_ConsultaEmpleados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dg1.Rows.Clear()
        Dg1.Columns.Clear()
        Dg1.Columns.Add("IdEmp", "ID")
        Dg1.Columns.Add("ClaveEmp", "CLAVE")
        Dg1.Columns.Add("NombreEmp", "NOMBRE")
    End Sub

    Private Sub Dg1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.CellDoubleClick
        ' Double-clicks on the header report row -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' Form_Actual names the form that opened this search, and cells 1, 2 and 0 hold key, full
        ' name and id; if no name matches, nothing is copied and the window stays open.
        If Form_Actual = "BajaEmpleado" Then
            Frm_BajaEmpleados.TextBox1.Text = Dg1.Rows(e.RowIndex).Cells(1).Value
            Frm_BajaEmpleados.TextBox2.Text = Dg1.Rows(e.RowIndex).Cells(2).Value
            Frm_BajaEmpleados.TextBox3.Text = Dg1.Rows(e.RowIndex).Cells(0).Value
            Me.Close()
        End If
        If Form_Actual = "Incapacidades" Then
            Frm_Incapacidades.TextBox1.Text = Dg1.Rows(e.RowIndex).Cells(1).Value
            Frm_Incapacidades.TextBox2.Text = Dg1.Rows(e.RowIndex).Cells(2).Value
            Frm_Incapacidades.Txt_IdEmpleado.Text = Dg1.Rows(e.RowIndex).Cells(0).Value
            Me.Close()
        End If
        If Form_Actual = "SPagoAtrasado" Then
            Frm_SolicitudPago.TextBox1.Text = Dg1.Rows(e.RowIndex).Cells(1).Value
            Frm_SolicitudPago.TextBox2.Text = Dg1.Rows(e.RowIndex).Cells(2).Value
            Frm_SolicitudPago.Txt_IdEmpleado.Text = Dg1.Rows(e.RowIndex).Cells(0).Value
            Me.Close()
        End If
    End Sub
End Class
