''' <summary>
''' Copies attendance rows for a chosen date range from the CnAcc database into NS_Registros on
''' CnMsql, after a password check. Button1_Click checks the password and both dates, reads the
''' AS_Registros rows in the range along with a scheduled entry time, and then runs one UPDATE per
''' row. Each UPDATE sets only the time columns that row actually holds. Button2_Click closes the
''' form. The shared CmdAcc, CnAcc, Cmd, CnMsql and DrAcc objects are used here but declared
''' elsewhere.
''' </summary>
Public Class Frm_CargarAsistenciasAnt
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Because of Trim, a password made only of spaces counts as empty.
        If Trim(Me.TextBox1.Text) = "" Then
            MsgBox("Primero Ingrese la contraseña", MsgBoxStyle.Information, Letrero)
            Enfoca(Me.TextBox1)
            Exit Sub
        End If
        ' The comparison is made after trimming, so spaces typed around the password are ignored.
        If Trim(Me.TextBox1.Text) <> ContraTienda Then
            MsgBox("Contraseña incorrecta,verifique", MsgBoxStyle.Information, Letrero)
            Enfoca(Me.TextBox1)
            Exit Sub
        End If
        'Verificando las fechas
        If IsDate(Me.M1.Text) = False Then
            MsgBox("Primero ingrese la fecha inicial", MsgBoxStyle.Information, Letrero)
            Enfoca(Me.M1)
            Exit Sub
        End If
        If IsDate(Me.M2.Text) = False Then
            MsgBox("Primero ingrese la fecha Final", MsgBoxStyle.Information, Letrero)
            Enfoca(Me.M2)
            Exit Sub
        End If
        ' A reversed range is swapped in the boxes themselves, so a start of 10/05 and an end of
        ' 01/05 become 01/05 to 10/05 and the query still finds rows.
        If CDate(M2.Text) < CDate(M1.Text) Then
            Dim FecTemp As String = Me.M2.Text
            Me.M2.Text = Me.M1.Text
            Me.M1.Text = FecTemp
        End If
        CnAcc.Open()
        Try
            CmdAcc.Connection = CnAcc
            Dim HoraEntradaProgramada As Date
            Dim puntual As Integer
            Dim FechaEntrada, FechaSComer, FechaRComer, FechaSPermiso, FechaRPermiso, FechaSalida As Date
            Dim CampoEntrada, CampoRComer, CampoSComer, CampoSPermiso, CampoHoraEntrada, CampoRPermiso, CampoSalida As String
            Dim asistencia As Integer
            Dim Fechatrab As Date
            Dim FecI As Date, FecF As Date
            FecI = CDate(M1.Text) : FecF = CDate(M2.Text)
            With CmdAcc
                ' HoraE is the employee's ATH_Horario for that weekday. Weekday(...,2) numbers
                ' Monday 1 through Sunday 7, and when no schedule row exists the iif falls back to
                ' 08:00:00. The range runs from 00:00:00 on the first day to 23:59:59 on the last.
                .CommandText = "SELECT *, iif(isnull((SELECT ATH_Horario FROM AS_HorariosTrab WHERE ATH_IdEmpleado=ASR_IdEmp AND  ATH_NDia=Weekday(ASR_Fecha,2))),'08:00:00',(SELECT ATH_Horario FROM AS_HorariosTrab WHERE ATH_IdEmpleado=ASR_IdEmp AND  ATH_NDia=Weekday(ASR_Fecha,2))) AS HoraE" + " FROM AS_Registros" + " WHERE ASR_Fecha>=#" & Format(FecI, "yyyy/MM/dd") & " 00:00:00# AND ASR_Fecha<=#" & Format(FecF, "yyyy/MM/dd") & " 23:59:59#"
            End With
            DrAcc = CmdAcc.ExecuteReader
            Do While DrAcc.Read
                ' These are reset for each row so that a fragment from the previous row never
                ' leaks into this row's UPDATE.
                CampoEntrada = "" : CampoSComer = "" : CampoHoraEntrada = "" : CampoRComer = "" : CampoSPermiso = "" : CampoRPermiso = "" : CampoSalida = ""
                puntual = 0 : asistencia = 0
                ' Each present time becomes a "column='value'," fragment, and an absent time adds
                ' nothing, so the UPDATE leaves that target column unchanged.
                If DrAcc.Item("ASR_Entr").ToString <> "" Then
                    FechaEntrada = CDate(DrAcc.Item("ASR_Entr").ToString)
                    CampoEntrada = "NS_Entrada='" & FechaEntrada.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                End If
                If DrAcc.Item("ASR_SComer").ToString <> "" Then
                    FechaSComer = CDate(DrAcc.Item("ASR_SComer").ToString)
                    CampoSComer = "NS_SComer='" & FechaSComer.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                End If
                If DrAcc.Item("ASR_RComer").ToString <> "" Then
                    FechaRComer = CDate(DrAcc.Item("ASR_RComer").ToString)
                    CampoRComer = "NS_RComer='" & FechaRComer.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                End If
                If DrAcc.Item("ASR_SPermiso").ToString <> "" Then
                    FechaSPermiso = CDate(DrAcc.Item("ASR_SPermiso").ToString)
                    CampoSPermiso = "NS_SPermiso='" & FechaSPermiso.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                End If
                If DrAcc.Item("ASR_RPermiso").ToString <> "" Then
                    FechaRPermiso = CDate(DrAcc.Item("ASR_RPermiso").ToString)
                    CampoRPermiso = "NS_RPermiso='" & FechaRPermiso.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                End If
                If DrAcc.Item("ASR_Salida").ToString <> "" Then
                    FechaSalida = CDate(DrAcc.Item("ASR_Salida").ToString)
                    CampoSalida = "NS_Salida='" & FechaSalida.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                    ' Attendance becomes 1 only when an exit time exists, so an entry with no exit
                    ' leaves it at 0.
                    asistencia = 1
                End If
                If DrAcc.Item("HoraE").ToString <> "" Then
                    HoraEntradaProgramada = CDate(DrAcc.Item("HoraE").ToString)
                    CampoHoraEntrada = "NS_HoraEntrada='" & HoraEntradaProgramada.ToString("HH:mm:ss") & "',"
                End If
                'PUNTUAL: only a record with its own entry time can be punctual.
                If CampoEntrada <> "" AndAlso HoraEntradaProgramada.TimeOfDay > FechaEntrada.TimeOfDay Then
                    puntual = 1
                Else
                    puntual = 0
                End If
                ' The target connection is opened and closed for every row while the reader keeps
                ' CnAcc open.
                CnMsql.Open()
                Cmd.Connection = CnMsql
                Fechatrab = CDate(DrAcc.Item("ASR_Fecha").ToString)
                With Cmd
                    ' Every optional fragment ends with a comma, so the fixed NS_TiendaRegistro
                    ' assignment always completes the SET list. Rows match on worker id and date
                    ' only, and when no row matches nothing is inserted.
                    .CommandText = "UPDATE NS_Registros SET " & CampoEntrada & CampoSComer & CampoRComer & CampoSPermiso & CampoRPermiso & CampoSalida & CampoHoraEntrada & "NS_TiendaRegistro=" & NTienda & ",NS_Puntual=" & puntual & ",NS_Asistencia=" & asistencia & " WHERE NSR_IdTrab=@IdTrab AND NS_FecReg='" & Fechatrab.ToString("yyyy-MM-dd") & "'"
                    ' Clearing first keeps @IdTrab from being added twice to the shared Cmd across
                    ' loop passes.
                    .Parameters.Clear()
                    .Parameters.AddWithValue("@IdTrab", DrAcc.Item("ASR_IdEmp").ToString)
                    .ExecuteNonQuery()
                    .Parameters.Clear()
                End With
                CnMsql.Close()
            Loop
        Finally
            ' Both connections are closed in Finally so that an exception in the middle of the
            ' loop does not leave them open.
            CnMsql.Close()
            CnAcc.Close()
        End Try
        ' The fields are cleared and the message shown only after the loop finishes; an exception
        ' skips both.
        M1.Text = ""
        M2.Text = ""
        TextBox1.Text = ""
        MsgBox("se ha cargado la informacion", MsgBoxStyle.Information, Letrero)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
