''' <summary>
''' Lists active incapacity types from NS_TipoIncapacidades in Dg1, either all of them or those
''' matching the text in TextBox1. Load defines the four grid columns, and Button1_Click fills rows
''' in that same column order. When Form_Actual is "Incapacidades", double-clicking a row copies its
''' four cells into Frm_Incapacidades and closes this form.
''' </summary>
Public Class Frm_IncapacidadesConsultar
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter, key code 13, runs the search and is consumed, so no character is added.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Button1.PerformClick()
            Exit Sub
        End If
        e.Handled = NumerosLetras(Asc(e.KeyChar), Button1)
    End Sub
    Private Sub TextBox1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        ' The Down arrow refreshes the list and moves focus into the grid so a row can be picked
        ' by keyboard.
        If e.KeyCode = Windows.Forms.Keys.Down Then
            Button1.PerformClick()
            Dg1.Focus()
        End If
    End Sub
    Public Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim Sql As String
        If Trim(TextBox1.Text) = "" Then
            Sql = "SELECT DTI_Id,DTI_Descripcion,DTI_DiasInc,DTI_HorasIncapDiario FROM NS_TipoIncapacidades WHERE DTI_Status=1"
        Else
            Dim Texto As String = Replace(TextBox1.Text, "'", "''")
            ' The text is matched as a substring of every column. For example, "3" matches Id 13,
            ' a description containing 3, or 3 days.
            Sql = "SELECT DTI_Id,DTI_Descripcion,DTI_DiasInc,DTI_HorasIncapDiario FROM NS_TipoIncapacidades WHERE DTI_Status=1 AND (DTI_Descripcion  like '%" & Texto & "%' or DTI_Id like '%" & Texto & "%' or DTI_DiasInc like '%" & Texto & "%' or DTI_HorasIncapDiario like '%" & Texto & "%')"
        End If
        ' Old rows are removed first so repeated searches do not pile up.
        Dg1.Rows.Clear()
        CnAcc.Open()
        Try
            CmdAcc.CommandText = Sql
            CmdAcc.Connection = CnAcc
            DrAcc = CmdAcc.ExecuteReader()
            Do While DrAcc.Read()
                ' The cells are added in the order of the columns created in Load: id,
                ' description, days, hours.
                Dg1.Rows.Add(DrAcc(0).ToString(), DrAcc(1).ToString(), DrAcc(2).ToString(), DrAcc(3).ToString())
            Loop
        Finally
            CnAcc.Close()
        End Try
    End Sub
    Private Sub Frm_IncapacidadesConsultar_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dg1.Rows.Clear()
        Dg1.Columns.Clear()
        Dg1.Columns.Add("IdInca", "ID")
        Dg1.Columns.Add("DescripcionInca", "DESCRIPCION")
        Dg1.Columns.Add("DiasInca", "DIAS INCAPACIDAD")
        Dg1.Columns.Add("HorasInca", "HORAS INCAPACIDAD DIARIAS")
    End Sub
    Private Sub Dg1_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg1.CellDoubleClick
        ' Clicking the header row gives RowIndex -1, which has no data row to read.
        If e.RowIndex < 0 Then Exit Sub
        ' The grid returns values only to Frm_Incapacidades. Opened from elsewhere, a double-click
        ' does nothing.
        If Form_Actual = "Incapacidades" Then
            Frm_Incapacidades.TextBox4.Text = Dg1.Rows.Item(e.RowIndex).Cells(0).Value
            Frm_Incapacidades.TextBox3.Text = Dg1.Rows.Item(e.RowIndex).Cells(1).Value
            Frm_Incapacidades.Txt_DiasIncapacidad.Text = Dg1.Rows.Item(e.RowIndex).Cells(2).Value
            Frm_Incapacidades.Txt_HorasIncapacidad.Text = Dg1.Rows.Item(e.RowIndex).Cells(3).Value
            Me.Close()
        End If
    End Sub
End Class
