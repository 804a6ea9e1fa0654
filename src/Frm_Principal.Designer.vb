<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Principal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Mnu_Empleados = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Alta = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Baja = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Importar = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Depurar = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Incidencias = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Incapacidades = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_SolicitudPago = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_Registros = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_SubirHoy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_SubirAnteriores = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_CargarAsistencias = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Txt_IdEmpleado = New System.Windows.Forms.TextBox()
        Me.Btn_Entrada = New System.Windows.Forms.Button()
        Me.Btn_SComer = New System.Windows.Forms.Button()
        Me.Btn_RComer = New System.Windows.Forms.Button()
        Me.Btn_SComer1 = New System.Windows.Forms.Button()
        Me.Btn_RComer1 = New System.Windows.Forms.Button()
        Me.Btn_SPermiso = New System.Windows.Forms.Button()
        Me.Btn_RPermiso = New System.Windows.Forms.Button()
        Me.Btn_Salida = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Empleados, Me.Mnu_Incidencias, Me.Mnu_Registros})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(520, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'Mnu_Empleados
        '
        Me.Mnu_Empleados.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Alta, Me.Mnu_Baja, Me.Mnu_Importar, Me.Mnu_Depurar})
        Me.Mnu_Empleados.Name = "Mnu_Empleados"
        Me.Mnu_Empleados.Text = "EMPLEADOS"
        '
        'Mnu_Alta
        '
        Me.Mnu_Alta.Name = "Mnu_Alta"
        Me.Mnu_Alta.Text = "ALTA DE EMPLEADOS"
        '
        'Mnu_Baja
        '
        Me.Mnu_Baja.Name = "Mnu_Baja"
        Me.Mnu_Baja.Text = "BAJA DE EMPLEADOS"
        '
        'Mnu_Importar
        '
        Me.Mnu_Importar.Name = "Mnu_Importar"
        Me.Mnu_Importar.Text = "IMPORTAR TRABAJADOR"
        '
        'Mnu_Depurar
        '
        Me.Mnu_Depurar.Name = "Mnu_Depurar"
        Me.Mnu_Depurar.Text = "DEPURAR EMPLEADOS"
        '
        'Mnu_Incidencias
        '
        Me.Mnu_Incidencias.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_Incapacidades, Me.Mnu_SolicitudPago})
        Me.Mnu_Incidencias.Name = "Mnu_Incidencias"
        Me.Mnu_Incidencias.Text = "INCIDENCIAS"
        '
        'Mnu_Incapacidades
        '
        Me.Mnu_Incapacidades.Name = "Mnu_Incapacidades"
        Me.Mnu_Incapacidades.Text = "INCAPACIDADES"
        '
        'Mnu_SolicitudPago
        '
        Me.Mnu_SolicitudPago.Name = "Mnu_SolicitudPago"
        Me.Mnu_SolicitudPago.Text = "SOLICITUD DE PAGO ATRASADO"
        '
        'Mnu_Registros
        '
        Me.Mnu_Registros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mnu_SubirHoy, Me.Mnu_SubirAnteriores, Me.Mnu_CargarAsistencias})
        Me.Mnu_Registros.Name = "Mnu_Registros"
        Me.Mnu_Registros.Text = "REGISTROS"
        '
        'Mnu_SubirHoy
        '
        Me.Mnu_SubirHoy.Name = "Mnu_SubirHoy"
        Me.Mnu_SubirHoy.Text = "SUBIR REGISTROS DE HOY"
        '
        'Mnu_SubirAnteriores
        '
        Me.Mnu_SubirAnteriores.Name = "Mnu_SubirAnteriores"
        Me.Mnu_SubirAnteriores.Text = "SUBIR REGISTROS ANTERIORES"
        '
        'Mnu_CargarAsistencias
        '
        Me.Mnu_CargarAsistencias.Name = "Mnu_CargarAsistencias"
        Me.Mnu_CargarAsistencias.Text = "CARGAR ASISTENCIAS ANTERIORES"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "CLAVE:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(74, 38)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(65, 20)
        Me.TextBox1.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(145, 38)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(363, 20)
        Me.TextBox2.TabIndex = 3
        '
        'Txt_IdEmpleado
        '
        Me.Txt_IdEmpleado.Location = New System.Drawing.Point(443, 64)
        Me.Txt_IdEmpleado.Name = "Txt_IdEmpleado"
        Me.Txt_IdEmpleado.Size = New System.Drawing.Size(65, 20)
        Me.Txt_IdEmpleado.TabIndex = 4
        Me.Txt_IdEmpleado.Visible = False
        '
        'Btn_Entrada
        '
        Me.Btn_Entrada.Location = New System.Drawing.Point(12, 70)
        Me.Btn_Entrada.Name = "Btn_Entrada"
        Me.Btn_Entrada.Size = New System.Drawing.Size(116, 32)
        Me.Btn_Entrada.TabIndex = 5
        Me.Btn_Entrada.Text = "ENTRADA"
        Me.Btn_Entrada.UseVisualStyleBackColor = True
        '
        'Btn_SComer
        '
        Me.Btn_SComer.Location = New System.Drawing.Point(136, 70)
        Me.Btn_SComer.Name = "Btn_SComer"
        Me.Btn_SComer.Size = New System.Drawing.Size(116, 32)
        Me.Btn_SComer.TabIndex = 6
        Me.Btn_SComer.Text = "SCOMER"
        Me.Btn_SComer.UseVisualStyleBackColor = True
        '
        'Btn_RComer
        '
        Me.Btn_RComer.Location = New System.Drawing.Point(260, 70)
        Me.Btn_RComer.Name = "Btn_RComer"
        Me.Btn_RComer.Size = New System.Drawing.Size(116, 32)
        Me.Btn_RComer.TabIndex = 7
        Me.Btn_RComer.Text = "RCOMER"
        Me.Btn_RComer.UseVisualStyleBackColor = True
        '
        'Btn_SComer1
        '
        Me.Btn_SComer1.Location = New System.Drawing.Point(384, 70)
        Me.Btn_SComer1.Name = "Btn_SComer1"
        Me.Btn_SComer1.Size = New System.Drawing.Size(116, 32)
        Me.Btn_SComer1.TabIndex = 8
        Me.Btn_SComer1.Text = "SCOMER1"
        Me.Btn_SComer1.UseVisualStyleBackColor = True
        '
        'Btn_RComer1
        '
        Me.Btn_RComer1.Location = New System.Drawing.Point(12, 110)
        Me.Btn_RComer1.Name = "Btn_RComer1"
        Me.Btn_RComer1.Size = New System.Drawing.Size(116, 32)
        Me.Btn_RComer1.TabIndex = 9
        Me.Btn_RComer1.Text = "RCOMER1"
        Me.Btn_RComer1.UseVisualStyleBackColor = True
        '
        'Btn_SPermiso
        '
        Me.Btn_SPermiso.Location = New System.Drawing.Point(136, 110)
        Me.Btn_SPermiso.Name = "Btn_SPermiso"
        Me.Btn_SPermiso.Size = New System.Drawing.Size(116, 32)
        Me.Btn_SPermiso.TabIndex = 10
        Me.Btn_SPermiso.Text = "SPERMISO"
        Me.Btn_SPermiso.UseVisualStyleBackColor = True
        '
        'Btn_RPermiso
        '
        Me.Btn_RPermiso.Location = New System.Drawing.Point(260, 110)
        Me.Btn_RPermiso.Name = "Btn_RPermiso"
        Me.Btn_RPermiso.Size = New System.Drawing.Size(116, 32)
        Me.Btn_RPermiso.TabIndex = 11
        Me.Btn_RPermiso.Text = "RPERMISO"
        Me.Btn_RPermiso.UseVisualStyleBackColor = True
        '
        'Btn_Salida
        '
        Me.Btn_Salida.Location = New System.Drawing.Point(384, 110)
        Me.Btn_Salida.Name = "Btn_Salida"
        Me.Btn_Salida.Size = New System.Drawing.Size(116, 32)
        Me.Btn_Salida.TabIndex = 12
        Me.Btn_Salida.Text = "SALIDA"
        Me.Btn_Salida.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(496, 70)
        Me.Label2.TabIndex = 13
        '
        'Frm_Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(520, 233)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Btn_Salida)
        Me.Controls.Add(Me.Btn_RPermiso)
        Me.Controls.Add(Me.Btn_SPermiso)
        Me.Controls.Add(Me.Btn_RComer1)
        Me.Controls.Add(Me.Btn_SComer1)
        Me.Controls.Add(Me.Btn_RComer)
        Me.Controls.Add(Me.Btn_SComer)
        Me.Controls.Add(Me.Btn_Entrada)
        Me.Controls.Add(Me.Txt_IdEmpleado)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Frm_Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CHECADOR"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Mnu_Empleados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Alta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Baja As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Importar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Depurar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Incidencias As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Incapacidades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_SolicitudPago As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Registros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_SubirHoy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_SubirAnteriores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_CargarAsistencias As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Txt_IdEmpleado As System.Windows.Forms.TextBox
    Friend WithEvents Btn_Entrada As System.Windows.Forms.Button
    Friend WithEvents Btn_SComer As System.Windows.Forms.Button
    Friend WithEvents Btn_RComer As System.Windows.Forms.Button
    Friend WithEvents Btn_SComer1 As System.Windows.Forms.Button
    Friend WithEvents Btn_RComer1 As System.Windows.Forms.Button
    Friend WithEvents Btn_SPermiso As System.Windows.Forms.Button
    Friend WithEvents Btn_RPermiso As System.Windows.Forms.Button
    Friend WithEvents Btn_Salida As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
