' Shared state and routines for a fingerprint time clock that keeps each day's punches in local
' AS_ tables and later copies them to the server. Agregar copies an employee's data, the ten
' NSH_Huella fields, photo and schedule from the server into the local tables. The reader helpers
' start asynchronous captures and turn grayscale images into bitmaps. TransTrabajadores routes a
' button code to one punch routine, which reads today's AS_Registros row, checks the punches that
' must come first, writes one timestamp column and returns the message to show. CargaR_Anteriores
' and CargaR_Registros send rows flagged ASR_Subir=1 through SP_CargaRegistro and clear the flag
' on success; all routines share the module-level connections, commands and readers, so
' overlapping calls would reuse the same open objects.
Imports ADODB
Imports System.IO
Imports MySql.Data.MySqlClient
Imports DPUruNet
Module Globales

    'Connection
    Public ACn As New ADODB.Connection

    'Recordset
    Public ARs As New ADODB.Recordset

    Public DrMsql As MySqlDataReader
    Public CadConex As String = "server=203.0.113.10;database=NominasSis;user id=UserR;password=YOUR_PASSWORD;port=3306;"
    Public CnMsql As New MySqlConnection
    Public MsqlDa As New MySqlDataAdapter
    Public MsqlCmd As New MySqlCommand
    ''' <summary>
    ''' Opens ACn on the local store (Conexion.StringAccess) and ARs on Sql. ACn must be closed
    ''' when this is called, so every caller closes it right after.
    ''' </summary>
    Sub AbrirRecordset(ByVal Sql As String)

        ACn.Open(Conexion.StringAccess)
        ' Optimistic locking on a client-side static cursor lets Agregar call AddNew and Update on
        ' ARs; the loaders pass UPDATE statements instead, which Open executes without returning
        ' rows.
        ARs.LockType = LockTypeEnum.adLockOptimistic
        ARs.CursorLocation = CursorLocationEnum.adUseClientBatch
        ' Closing ACn also closes ARs, because ADO closes a connection's open recordsets, and that
        ' is what lets the next call open ARs again.
        ARs.Open(Sql, ACn, CursorTypeEnum.adOpenStatic)

    End Sub

#Region "FuncionesHuella Seguridad"

    Public Lector As String
    ''' <summary>
    ''' Builds a 24-bit RGB bitmap from 8-bit grayscale pixels by repeating each byte into the three
    ''' colour slots, so the image stays gray. bytes must hold at least width*height values in row
    ''' order; rawData gets three bytes per input byte, so a 4-byte input becomes 12 bytes.
    ''' </summary>
    Public Function CreateBitmap(ByVal bytes As Byte(), ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim rawData As Byte() = New Byte(bytes.Length * 3 - 1) {}
        Dim i As Integer = 0

        Dim j As Integer = 0

        Do While j < bytes.Length
            rawData(i) = bytes(j)
            rawData(i + 1) = bytes(j)
            rawData(i + 2) = bytes(j)
            i += 3
            j += 1
        Loop

        Dim bmp As New Bitmap(width, height, Imaging.PixelFormat.Format24bppRgb)

        ' The WriteOnly lock exposes the bitmap's pixel buffer, which has to be released with
        ' UnlockBits before the bitmap is returned or drawn.
        Dim bmpData As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format24bppRgb)

        ' Copy the rawData array to the image  
        For r As Integer = 0 To bmp.Height - 1

            ' Rows are copied one at a time because Stride is padded to a multiple of four bytes:
            ' for width 357 a row holds 1071 bytes but Stride is 1072, so row r starts at Scan0 +
            ' Stride*r while its source starts at r*width*3 in rawData.
            Dim pNext As New IntPtr(bmpData.Scan0.ToInt64() + bmpData.Stride * r)
            ' If bytes is shorter than width*height, the later rows would read past the end of
            ' rawData and Marshal.Copy throws.
            System.Runtime.InteropServices.Marshal.Copy(rawData, r * bmp.Width * 3, pNext, bmp.Width * 3)

        Next r

        bmp.UnlockBits(bmpData)
        'Return the new bitmap
        Return bmp

    End Function

    ''' <summary>
    ''' Reader used by both capture functions; it must be assigned before StartCaptureAsync is
    ''' called, since both functions use it directly.
    ''' </summary>
    Public LectAct As DPUruNet.Reader

    ''' <summary>
    ''' Subscribes OnCaptured to LectAct.On_Captured and then starts a capture, returning
    ''' CaptureFingerAsync's result. The handler stays attached even when the start fails, and
    ''' AddHandler does not check for an earlier subscription, so a second call with the same
    ''' callback makes it run twice per capture.
    ''' </summary>
    Function StartCaptureAsync(ByVal OnCaptured As DPUruNet.Reader.CaptureCallback) As Boolean
        AddHandler LectAct.On_Captured, OnCaptured

        If Not CaptureFingerAsync() Then
            Return False
        End If

        Return True
    End Function

    Function CaptureFingerAsync() As Boolean
        Try
            ' Requests an ANSI-format image with default processing at the first resolution the
            ' reader reports. A non-success ResultCode is thrown so it shares the catch with any
            ' other failure: its name is shown in a message box and False is returned instead of
            ' an exception.
            Dim resultStart As Constants.ResultCode = LectAct.CaptureAsync(Constants.Formats.Fid.ANSI, Constants.CaptureProcessing.DP_IMG_PROC_DEFAULT, LectAct.Capabilities.Resolutions(0))

            If (resultStart <> Constants.ResultCode.DP_SUCCESS) Then
                Throw New Exception(resultStart.ToString())
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Error:  " & ex.Message)
            Return False
        End Try
    End Function

    Public Letrero As String
    ''' <summary>
    ''' Store number: Agregar writes it into AS_Empresa and SP_CargaRegistro sends it as IdTienda.
    ''' </summary>
    Public NTienda As Integer
    ''' <summary>
    ''' Only compared with 0: on day 7, Registra_Entrada treats the employee as one who does not
    ''' eat, Registra_RComer lowers the wait to 30 minutes and Registra_Salida lowers the required
    ''' time to 450 minutes.
    ''' </summary>
    Public TEBodega As Integer
    Public ContraTienda As String
    Public FInicial, FFinal As Date
    Public ExistePeriodo As Integer
#End Region

    Public Form_Actual As String
    Public Opcion_Actual As String
    ''' <summary>
    ''' Compared with 7 by Registra_Entrada and Registra_RComer; Registra_Salida computes its own
    ''' weekday from the clock and does not read this value.
    ''' </summary>
    Public DiaActual As Integer

#Region "Agregar_Huellas_Trabajador"


    ''' <summary>
    ''' Copies one employee from the server into the local tables: personal data, the ten
    ''' fingerprint fields, photo and schedule. The INNER JOIN with NS_Huellas means an employee
    ''' without a fingerprint row returns nothing, so no AS_Empleados row or photo is written,
    ''' although the schedule block still runs. Each joined row adds a new AS_Empleados row, so a
    ''' second call for the same Id, or two NS_Huellas rows for it, adds another row unless the
    ''' local table refuses it.
    ''' </summary>
    Sub Agregar(ByVal Id As Long)

        CnMsql.Open()
        Try
            ' Id is a Long joined into the SQL text, so only a number can reach the query.
            Cmd.CommandText = "SELECT * FROM NS_Empleados INNER JOIN NS_Huellas on NSH_IdEmpleado=DQId_Empleado WHERE DQId_Empleado=" & Id & ";"
            Cmd.Connection = CnMsql
            Dr = Cmd.ExecuteReader

            While Dr.Read

                ' Selecting AS_Id=-1 is expected to match nothing, giving AddNew an updatable
                ' recordset with the table's columns without loading the existing employees.
                AbrirRecordset("SELECT * FROM AS_Empleados WHERE AS_Id=-1")
                ARs.AddNew()
                ARs.Fields("AS_Id").Value = Id
                ARs.Fields("AS_Nombre").Value = Dr.Item("DQNombre")
                ARs.Fields("AS_Paterno").Value = Dr.Item("DQAPaterno")
                ARs.Fields("AS_Materno").Value = Dr.Item("DQAmaterno")
                ARs.Fields("AS_CveEmp").Value = Dr.Item("DQClaveEmp")
                ARs.Fields("AS_TipoEmpleado").Value = Dr.Item("DQTipo_Empleado")
                ' ToString turns a DBNull fingerprint into an empty string, so unused slots are
                ' stored as empty text rather than Null.
                ARs.Fields("AS_Huella1").Value = Dr.Item("NSH_Huella1").ToString
                ARs.Fields("AS_Huella2").Value = Dr.Item("NSH_Huella2").ToString
                ARs.Fields("AS_Huella3").Value = Dr.Item("NSH_Huella3").ToString
                ARs.Fields("AS_Huella4").Value = Dr.Item("NSH_Huella4").ToString
                ARs.Fields("AS_Huella5").Value = Dr.Item("NSH_Huella5").ToString
                ARs.Fields("AS_Huella6").Value = Dr.Item("NSH_Huella6").ToString
                ARs.Fields("AS_Huella7").Value = Dr.Item("NSH_Huella7").ToString
                ARs.Fields("AS_Huella8").Value = Dr.Item("NSH_Huella8").ToString
                ARs.Fields("AS_Huella9").Value = Dr.Item("NSH_Huella9").ToString
                ARs.Fields("AS_Huella10").Value = Dr.Item("NSH_Huella10").ToString
                ARs.Fields("AS_Status").Value = 1
                ARs.Fields("AS_Empresa").Value = NTienda
                ARs.Fields("AS_CURP").Value = Dr.Item("DQCurp").ToString
                ARs.Update()
                ' AbrirRecordset opens ACn on every call, so ACn is closed after each row.
                ACn.Close()

                ' An employee with no photo on the server gets none on disk. The save fails if
                ' C:\Empleados does not exist.
                If Not IsDBNull(Dr.Item("DQImagen")) Then
                    ' The photo file is named after Id, so running Agregar again replaces it;
                    ' Image.FromStream needs its stream while the image is in use, which is why ms
                    ' is disposed only after Image1.
                    Dim bytes As Byte() = Dr.Item("DQImagen")
                    Dim ms As New MemoryStream(bytes)
                    Dim Image1 As Image = Image.FromStream(ms)
                    Image1.Save("C:\Empleados\" & Id & ".jpg")
                    Image1.Dispose()
                    ms.Dispose()
                End If

            End While
        Finally
            ' Closing the connection also ends its reader, whatever happened in the loop.
            CnMsql.Close()
        End Try


        ' Schedule rows are copied after the employee block with a new reader, each inserted
        ' through its own open and close of CnAcc. Rows already present locally are not removed
        ' first, so a repeat call inserts them again.
        Cmd.CommandText = "SELECT NSH_IdTrab,NSH_IdDia,NSH_Horario FROM NominasSis.NS_HorariosTrab  INNER JOIN NS_Empleados ON NS_Empleados.DQId_Empleado=NSH_IdTrab  WHERE DQId_Empleado=" & Id
        CnMsql.Open()
        Cmd.Connection = CnMsql
        Dr = Cmd.ExecuteReader
        While Dr.Read

            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            ' The ? placeholders are filled by position, so the three AddWithValue calls must stay
            ' in column order; their names are not matched against the SQL.
            CmdAcc.CommandText = "INSERT INTO AS_HorariosTrab(ATH_IdEmpleado,ATH_NDia,ATH_Horario)VALUES(?,?,?);"
            CmdAcc.Parameters.Clear()
            CmdAcc.Parameters.AddWithValue("@IdTrab", Dr.Item("NSH_IdTrab").ToString)
            CmdAcc.Parameters.AddWithValue("@IdDia", Dr.Item("NSH_IdDia").ToString)
            CmdAcc.Parameters.AddWithValue("@Horario", Dr.Item("NSH_Horario").ToString)
            CmdAcc.ExecuteNonQuery()
            CmdAcc.Parameters.Clear()
            CnAcc.Close()

        End While
        CnMsql.Close()


    End Sub
#End Region

#Region "Trans_Trab"

    ''' <summary>
    ''' Dispatches on the button code and returns the message of the punch. An unknown code
    ''' returns Nothing.
    ''' </summary>
    Function TransTrabajadores(ByVal IdEmpleado As Long, ByVal Nombre As String, ByVal ClaveEmp As String, ByVal IdBoton As String) As String

        Dim Mensaje As String

        ' Each branch returns the message built by one punch routine; those routines decide
        ' whether the punch is allowed, and this function writes nothing itself.
        Select Case IdBoton
            Case "ENTRADA"
                Mensaje = Registra_Entrada(IdEmpleado)
            Case "SCOMER"
                Mensaje = Registra_SComer(IdEmpleado)
            Case "RCOMER"
                Mensaje = Registra_RComer(IdEmpleado)
            Case "SCOMER1"
                Mensaje = SComer1(IdEmpleado)
            Case "RCOMER1"
                Mensaje = RComer1(IdEmpleado)
            Case "SPERMISO"
                Mensaje = Registra_SPermiso(IdEmpleado)
            Case "RPERMISO"
                Mensaje = Registra_RPermiso(IdEmpleado)
            Case "SALIDA"
                Mensaje = Registra_Salida(IdEmpleado)
        End Select

        Return Mensaje

    End Function

    'Funcion para registrar Entrada-------------------------------------------------------------------------------------------------------------
    Function Registra_Entrada(ByVal IdEmpleado1 As Integer) As String

        ' Records the day's first punch: this is the only place an AS_Registros row is created,
        ' and every other punch routine updates that row. Comer holds TE_Come, which decides the
        ' meal punches: 0 has them filled in at entry, 2 adds a second meal pair.
        Dim Comer As Integer
        Dim DiaEntrada, HoraEnt As Date
        Dim Huella As String
        Dim Existe As Integer
        Dim Retardo As Integer

        DiaEntrada = CDate(Date.Today & " " & TimeOfDay)
        Existe = 0

        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "SELECT TE_Come FROM AS_Empleados INNER JOIN AS_TipoEmpleado on AS_TipoEmpleado.TE_Id=AS_Empleados.AS_TipoEmpleado WHERE AS_Id=" & IdEmpleado1
        ' If the employee has no local AS_Empleados row, nothing is read and Comer stays 0, so the
        ' entry is inserted with the meal columns filled in.
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            Comer = DrAcc("TE_Come").ToString
        End While
        CnAcc.Close()

        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        ' Existe only says whether today's row exists; when it does, DiaEntrada is replaced by the
        ' stored entry time so the message reports the earlier punch, and nothing is inserted.
        CmdAcc.CommandText = "SELECT ASR_Id,ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            Existe = 1
            DiaEntrada = CDate(Format(CDate(DrAcc("ASR_Entr").ToString), "dd/MM/yyyy HH:mm:ss"))
        End While
        CnAcc.Close()
        If Existe = 0 Then
            CnAcc.Open()
            ' The scheduled entry time for today comes from AS_RegistroAccesos; when no row exists
            ' HoraEnt keeps the default Date, which every current time exceeds, so the punch is
            ' marked late.
            CmdAcc.CommandText = "SELECT  ASRA_HoraEntrada FROM AS_RegistroAccesos WHERE ASRA_IdEmpleado=" & IdEmpleado1 & " AND ASRA_Fecha=#" & Date.Today.ToString("yyyy/MM/dd") & "#"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read
                HoraEnt = CDate(Date.Today.ToString("dd/MM/yyyy") & " " & DrAcc("ASRA_HoraEntrada").ToString)
            End While
            CnAcc.Close()
            Retardo = 0
            DiaEntrada = Format(DateTime.Now, "dd/MM/yyyy HH:mm:ss")
            HoraEnt = CDate(Format(HoraEnt, "dd/MM/yyyy HH:mm:ss"))
            ' Example: a scheduled 09:00:00 and a punch at 09:05:10 set Retardo to 1, while a
            ' punch at 08:59:59 leaves it 0. The comparison is to the second, with no grace
            ' period.
            If DiaEntrada > HoraEnt Then
                Retardo = 1
            End If

            CnAcc.Open()
            ' On day 7 with TEBodega 0 the meal columns are prefilled even for employees whose
            ' type normally eats.
            If DiaActual = 7 And TEBodega = 0 Then
                Comer = 0
            End If
            ' With Comer 0 the row gets ASR_SComer and ASR_RComer equal to the entry time, which
            ' satisfies the meal checks in Registra_Salida and adds zero meal minutes. ASR_Subir=1
            ' marks the row for the upload loaders, and ASR_HorasTrabajar is stored as 08:30:00 in
            ' both branches whatever TE_HorasXTrabajar holds.
            If Comer <> 0 Then
                CmdAcc.CommandText = "INSERT INTO AS_Registros(ASR_IdEmp,ASR_Fecha,ASR_Entr,ASR_HorasTrabajar,ASR_DiaActual,ASR_Subir,ASR_HoraEntrada,ASR_Retardo)VALUES(" & IdEmpleado1 & ",'" & Format(DiaEntrada, "dd/MM/yyyy") & "','" & Format(DiaEntrada, "dd/MM/yyyy HH:mm:ss") & "','08:30:00',1,1,'" & DateTime.Now.ToString("HH:mm:ss") & "'," & Retardo & ")"
            Else
                CmdAcc.CommandText = "INSERT INTO AS_Registros(ASR_IdEmp,ASR_Fecha,ASR_Entr,ASR_SComer,ASR_RComer,ASR_HorasTrabajar,ASR_DiaActual,ASR_Subir,ASR_HoraEntrada,ASR_Retardo)VALUES(" & IdEmpleado1 & ",'" & Format(DiaEntrada, "dd/MM/yyyy") & "','" & Format(DiaEntrada, "dd/MM/yyyy HH:mm:ss") & "','" & Format(DiaEntrada, "dd/MM/yyyy HH:mm:ss") & "','" & Format(DiaEntrada, "dd/MM/yyyy HH:mm:ss") & "','08:30:00',1,1,'" & DateTime.Now.ToString("HH:mm:ss") & "'," & Retardo & ")"
            End If
            CmdAcc.ExecuteNonQuery()
            CnAcc.Close()
            Huella = "BIENVENIDO HORA:" & DiaEntrada
        Else
            Huella = "YA HABIA REGISTRADO SU ENTRADA A LAS " & DiaEntrada
        End If
        Return Huella

    End Function

    ''' <summary>
    ''' Records the first meal exit. It needs today's row, refuses while a permission is open
    ''' (ASR_SPermiso set, ASR_RPermiso empty), and reports the stored time instead of overwriting
    ''' when ASR_SComer is already set. TE_Come is not read here, so an employee whose row was
    ''' prefilled at entry receives the already-registered message.
    ''' </summary>
    Function Registra_SComer(ByVal IdEmpleado1 As Integer) As String

        Dim DiaEntrada, DiaSalidaComer As Date
        Dim Existe As Integer
        Dim Permiso As Integer
        Dim Huella As String

        DiaEntrada = CDate(Date.Today & " " & TimeOfDay)
        Existe = 0

        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "SELECT ASR_Id,ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            Existe = 1
            DiaSalidaComer = CDate(CDate(DrAcc("ASR_Entr").ToString).ToString("HH:mm:ss"))
        End While
        CnAcc.Close()
        If Existe = 0 Then
            Huella = "AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE"
        Else
            Permiso = 0
            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DiaEntrada.ToString("yyyy/MM/dd") & "# AND ASR_SPermiso IS NOT NULL AND ASR_RPermiso IS NULL;"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read
                Permiso = 1
            End While
            CnAcc.Close()
            If Permiso = 1 Then
                Huella = "PRIMERO REGISTRE SU REGRESO DE PERMISO"
            ElseIf Existe = 1 Then
                Dim YaRegistro As Integer = 0
                Dim DiaSalidaComer1 As Date
                CnAcc.Open()
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = "SELECT ASR_Id,ASR_Scomer FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DiaEntrada.ToString("yyyy/MM/dd") & "# and ASR_Scomer IS NOT NULL"
                DrAcc = CmdAcc.ExecuteReader
                While DrAcc.Read
                    YaRegistro = 1
                    DiaSalidaComer1 = CDate(Format(CDate(DrAcc("ASR_Scomer").ToString), "dd/MM/yyyy HH:mm:ss"))
                End While
                CnAcc.Close()
                If YaRegistro = 0 Then
                    CnAcc.Open()
                    ' The UPDATE matches on employee and today's date, so it changes the single
                    ' row created by Registra_Entrada.
                    CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_SComer='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(Date.Today, "yyyy/MM/dd") & "#"
                    CmdAcc.ExecuteNonQuery()
                    CnAcc.Close()
                    Huella = "BUEN PROVECHO  HORA:" & Format(TimeOfDay, "HH:mm:ss")
                Else
                    Huella = "YA HABIA REGISTRADO SU SALIDA DE COMER A LAS " & Format(DiaSalidaComer1, "dd/MM/yyyy") & " " & Format(DiaSalidaComer1, "HH:mm:ss")
                End If
            End If
        End If

        Return Huella

    End Function

    ''' <summary>
    ''' Records the return from the first meal once a minimum time has passed since ASR_SComer; a
    ''' missing exit or an earlier return is reported without writing.
    ''' </summary>
    Function Registra_RComer(ByVal IdEmpleado1 As Integer) As String

        Dim Retorno As Integer
        Dim DiaSalidaComer, DiaRegComer As Date
        Dim TiempoComer As Integer
        Dim TiempoComerx As String
        Dim Huella As String
        Dim YaRegistro As Integer = 0

        DiaRegComer = CDate(Date.Today & " " & TimeOfDay)

        CnAcc.Open()
        CmdAcc.Connection = CnAcc

        CmdAcc.CommandText = "SELECT ASR_SComer FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaRegComer, "yyyy/MM/dd") & "# AND ASR_SComer IS NOT NULL"
        DrAcc = CmdAcc.ExecuteReader

        While DrAcc.Read
            YaRegistro = 1
            DiaSalidaComer = CDate(CDate(DrAcc("ASR_SComer")).ToString("dd/MM/yyyy HH:mm:ss"))

        End While
        CnAcc.Close()

        If YaRegistro = 0 Then
            Huella = "AUN NO HA REGISTRADO SALIDA A COMER"
        Else

            Dim YaRegistro1 As Integer = 0
            Dim DiaRegresoComer1 As Date
            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id,ASR_Rcomer FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaRegComer, "yyyy/MM/dd") & "# and ASR_Rcomer IS NOT NULL"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read
                YaRegistro1 = 1
                DiaRegresoComer1 = CDate(Format(CDate(DrAcc("ASR_Rcomer").ToString), "dd/MM/yyyy HH:mm:ss"))
            End While
            CnAcc.Close()
            If YaRegistro1 = 0 Then


                TiempoComer = 0
                CnAcc.Open()
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = "SELECT TE_TiempoComida FROM AS_TipoEmpleado INNER JOIN AS_Empleados ON AS_Empleados.AS_TipoEmpleado=AS_TipoEmpleado.TE_Id WHERE AS_Id=" & IdEmpleado1
                DrAcc = CmdAcc.ExecuteReader
                While DrAcc.Read
                    TiempoComerx = DrAcc("TE_TiempoComida").ToString
                    ' TE_TiempoComida is read as HH:MM text: hours from characters 1 and 2,
                    ' minutes from characters 4 and 5, then 15 minutes are subtracted. Example:
                    ' 01:00 gives 60 + 0 − 15 = 45 minutes and 00:30 gives 15.
                    TiempoComer = CInt(Mid(TiempoComerx, 1, 2)) * 60
                    TiempoComer = TiempoComer + CInt(Mid(TiempoComerx, 4, 2))
                    TiempoComer = TiempoComer - 15
                End While
                CnAcc.Close()
                ' A result of 0, from 00:15 or from no type row at all, falls back to 30 minutes.
                If TiempoComer = 0 Then
                    TiempoComer = 30
                End If
                If DiaActual = 7 And TEBodega = 0 Then
                    TiempoComer = 30
                End If

                Retorno = 0
                ' Example with a 45-minute wait: an exit at 13:00:00 and a punch at 13:40:00 give
                ' 40 minutes and the return is refused with both numbers in the message; a punch
                ' at 13:45:00 gives 45 and is written.
                If DateDiff(DateInterval.Minute, DiaSalidaComer, DiaRegComer) < TiempoComer Then
                    Huella = "AUN NO PUEDE REGISTRAR SU REGRESO DE COMER," & vbCrLf & "TIENE QUE ESPERAR POR LO MENOS " & TiempoComer & vbCrLf & " MINUTOS (TIEMPO TANSCURRIDO " & DateDiff(DateInterval.Minute, DiaSalidaComer, DiaRegComer) & " MINUTOS)"
                Else
                    Retorno = 1
                End If

                If Retorno = 1 Then
                    CnAcc.Open()
                    CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_RComer='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaRegComer, "yyyy/MM/dd") & "#"
                    CmdAcc.ExecuteNonQuery()
                    CnAcc.Close()
                    Huella = "BUEN PROVECHO REGRESO DE COMER HORA:" & DiaRegComer
                End If
            Else
                Huella = "YA HABIA REGISTRADO SU REGRESO DE COMER A LAS " & Format(DiaRegresoComer1, "dd/MM/yyyy") & " " & Format(DiaRegresoComer1, "HH:mm:ss")
            End If
        End If
        Return Huella

    End Function

    ''' <summary>
    ''' Records a second meal exit, allowed only when TE_Come is 2 or more and today's row already
    ''' has the first meal exit and return with no open permission. An existing ASR_SComer1 is
    ''' checked first, so its message comes before every other rule.
    ''' </summary>
    Function SComer1(ByVal IdEmpleado1 As Integer) As String

        Dim HoraLaboral, HoraEntrada, DiaEntrada, HoraSalidaComer, HoraRegComer, HoraSPermiso, HoraRPermiso, HoraSalidaComer1 As Date
        Dim DiaR As Integer
        Dim Existe, Comer As Integer
        Dim Huella As String

        HoraLaboral = DateTime.Now
        ' The round trip through text drops fractions of a second; DiaEntrada supplies both the
        ' date in the UPDATE's WHERE clause and the time in the message.
        DiaEntrada = HoraLaboral.ToString("dd/MM/yyyy HH:mm:ss")

        Existe = 0
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "SELECT ASR_SComer1 FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "# AND ASR_SComer1 is not null"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            HoraSalidaComer1 = Format(CDate(DrAcc("ASR_SComer1").ToString), "dd/MM/yyyy HH:mm:ss")
            Existe = 1

        End While
        CnAcc.Close()

        If Existe = 1 Then
            Huella = "YA HABIA REGISTRADO SU SEGUNDA SALIDA A COMER A LAS " & HoraSalidaComer1.ToString
        Else

            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id,ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "#"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read
                DiaR = 1
            End While
            CnAcc.Close()
            If DiaR = 0 Then
                Huella = "AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE"
            Else
                Comer = 0
                CnAcc.Open()
                CmdAcc.Connection = CnAcc

                CmdAcc.CommandText = "SELECT TE_Come FROM AS_TipoEmpleado INNER JOIN AS_Empleados ON AS_Empleados.AS_TipoEmpleado=AS_TipoEmpleado.TE_Id  WHERE AS_Id=" & IdEmpleado1 & ";"
                DrAcc = CmdAcc.ExecuteReader
                While DrAcc.Read
                    Comer = CInt(DrAcc("TE_Come").ToString)
                End While
                CnAcc.Close()
                If Comer < 2 Then
                    Huella = "NO NECESITA REGISTRAR SEGUNDA SALIDA A COMER"
                Else

                    CnAcc.Open()
                    CmdAcc.Connection = CnAcc
                    CmdAcc.CommandText = "SELECT * FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "#"
                    DrAcc = CmdAcc.ExecuteReader
                    While DrAcc.Read
                        ' Each timestamp is copied only when its text is non-empty, so an unset
                        ' column leaves its variable at the default Date, which the checks below
                        ' compare with the midnight literal to mean no punch yet.
                        If Trim(DrAcc("ASR_Entr").ToString) <> "" Then
                            HoraEntrada = CDate(DrAcc("ASR_Entr").ToString)
                            HoraEntrada = HoraEntrada.ToString("dd/MM/yyyy HH:mm:ss")
                        End If

                        If Trim(DrAcc("ASR_SComer").ToString) <> "" Then
                            HoraSalidaComer = CDate(Format(CDate(DrAcc("ASR_SComer").ToString), "dd/MM/yyyy HH:mm:ss"))
                        End If

                        If Trim(DrAcc("ASR_RComer").ToString) <> "" Then
                            HoraRegComer = CDate(DrAcc("ASR_RComer").ToString)
                            HoraRegComer = HoraRegComer.ToString("dd/MM/yyyy HH:mm:ss")
                        End If
                        If Trim(DrAcc("ASR_SPermiso").ToString) <> "" Then
                            HoraSPermiso = CDate(DrAcc("ASR_SPermiso").ToString)
                            HoraSPermiso = HoraSPermiso.ToString("dd/MM/yyyy HH:mm:ss")
                        End If
                        If Trim(DrAcc("ASR_RPermiso").ToString) <> "" Then
                            HoraRPermiso = CDate(DrAcc("ASR_RPermiso").ToString)
                            HoraRPermiso = HoraRPermiso.ToString("dd/MM/yyyy HH:mm:ss")
                        End If
                    End While
                    CnAcc.Close()

                    ' Checks run in punch order, so the message names the earliest missing step; a
                    ' permission counts as open only when its exit is set and its return is not.
                    If HoraSalidaComer = CDate("#12:00:00 AM#") Then
                        Huella = "AUN NO HA REGISTRADO SU PRIMER SALIDA A COMER"
                    ElseIf HoraRegComer = CDate("#12:00:00 AM#") Then
                        Huella = "AUN NO HA REGISTRADO SU PRIMER REGRESO DE COMER"
                    ElseIf HoraSPermiso <> CDate("#12:00:00 AM#") And HoraRPermiso = CDate("#12:00:00 AM#") Then
                        Huella = "AUN NO HA REGISTRADO SU REGRESO DE PERMISO"
                    Else

                        CnAcc.Open()
                        CmdAcc.Connection = CnAcc
                        CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_SComer1='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
                        CmdAcc.ExecuteNonQuery()
                        CnAcc.Close()
                        Huella = "BUEN PROVECHO:" & DiaEntrada
                    End If
                End If
            End If
        End If
        Return Huella

    End Function

    Function RComer1(ByVal IdEmpleado1 As Integer) As String

        ' Records the second meal return. Unlike SComer1 it does not read TE_Come; it requires
        ' ASR_SComer1 instead, which only SComer1 writes after that check, and an existing
        ' ASR_RComer1 is reported first.
        Dim DiaR As Integer
        Dim HoraLaboral, DiaEntrada, HoraEntrada, HoraSalidaComer, HoraRegComer, HoraSalidaComer1, HoraRegComer1, HoraSPermiso, HoraRPermiso As Date
        Dim Huella As String
        Dim Retorno As Integer
        Dim Existe1, TiempoComer As Integer

        HoraLaboral = DateTime.Now
        DiaEntrada = HoraLaboral.ToString("dd/MM/yyyy HH:mm:ss")


        Existe1 = 0
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "SELECT ASR_RComer1 FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "# AND ASR_RComer1 IS NOT NULL"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            HoraRegComer1 = Format(CDate(DrAcc("ASR_RComer1").ToString), "dd/MM/yyyy HH:mm:ss")
            Existe1 = 1
        End While
        CnAcc.Close()

        If Existe1 = 1 Then
            Huella = "YA HABIA REGISTRADO SU SEGUNDO REGRESO DE COMER  A LAS " & HoraRegComer1.ToString
        Else
            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id,ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "#"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read
                DiaR = 1
            End While
            CnAcc.Close()
            If DiaR = 0 Then
                Huella = "AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE"
            Else
                CnAcc.Open()
                CmdAcc.Connection = CnAcc

                CmdAcc.CommandText = "SELECT * FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "#"
                DrAcc = CmdAcc.ExecuteReader
                While DrAcc.Read
                    If Trim(DrAcc("ASR_Entr").ToString) <> "" Then
                        HoraEntrada = CDate(DrAcc("ASR_Entr").ToString)
                        HoraEntrada = HoraEntrada.ToString("dd/MM/yyyy HH:mm:ss")
                    End If

                    If Trim(DrAcc("ASR_SComer").ToString) <> "" Then
                        HoraSalidaComer = CDate(Format(CDate(DrAcc("ASR_SComer").ToString), "dd/MM/yyyy HH:mm:ss"))

                    End If
                    If Trim(DrAcc("ASR_RComer").ToString) <> "" Then
                        HoraRegComer = CDate(DrAcc("ASR_RComer").ToString)
                        HoraRegComer = HoraRegComer.ToString("dd/MM/yyyy HH:mm:ss")
                    End If

                    If Trim(DrAcc("ASR_SComer1").ToString) <> "" Then
                        HoraSalidaComer1 = CDate(DrAcc("ASR_SComer1").ToString)
                        HoraSalidaComer1 = HoraSalidaComer1.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                    If Trim(DrAcc("ASR_SPermiso").ToString) <> "" Then
                        HoraSPermiso = CDate(DrAcc("ASR_SPermiso").ToString)
                        HoraSPermiso = HoraSPermiso.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                    If Trim(DrAcc("ASR_RPermiso").ToString) <> "" Then
                        HoraRPermiso = CDate(DrAcc("ASR_RPermiso").ToString)
                        HoraRPermiso = HoraRPermiso.ToString("dd/MM/yyyy HH:mm:ss")

                    End If
                End While
                CnAcc.Close()


                If HoraSalidaComer = CDate("#12:00:00 AM#") Then
                    Huella = "AUN NO HA REGISTRADO SU PRIMER SALIDA A COMER"
                ElseIf HoraRegComer = CDate("#12:00:00 AM#") Then
                    Huella = "AUN NO HA REGISTRADO SU PRIMER REGRESO DE COMER"
                ElseIf HoraSalidaComer1 = CDate("#12:00:00 AM#") Then
                    Huella = "AUN NO HA REGISTRADO SU SEGUNDA SALIDA A COMER"
                ElseIf HoraSPermiso <> CDate("#12:00:00 AM#") And HoraRPermiso = CDate("#12:00:00 AM#") Then
                    Huella = "AUN NO HA REGISTRADO SU REGRESO DE PERMISO"
                Else
                    TiempoComer = 60
                    Retorno = 0
                    ' The fixed 60-minute minimum is measured from the second meal exit
                    ' (ASR_SComer1).
                    If DateDiff(DateInterval.Minute, HoraSalidaComer1, DiaEntrada) < TiempoComer Then
                        ' Example: a second exit at 17:00:00 and a punch at 17:59:00 give 59
                        ' minutes, below 60, so nothing is written and the elapsed minutes are
                        ' shown.
                        Huella = "AUN NO PUEDE REGISTRAR SU REGRESO DE COMER," & vbCrLf & "TIENE QUE ESPERAR POR LO MENOS " & TiempoComer & " MINUTOS (TIEMPO TANSCURRIDO " & DateDiff(DateInterval.Minute, HoraSalidaComer1, DiaEntrada) & " MINUTOS)"
                    Else
                        Retorno = 1
                    End If
                    If Retorno = 1 Then
                        CnAcc.Open()
                        CmdAcc.Connection = CnAcc
                        CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_RComer1='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
                        CmdAcc.ExecuteNonQuery()
                        CnAcc.Close()
                        Huella = "BUEN PROVECHO HORA:" & DiaEntrada
                    End If
                End If
            End If
        End If
        Return Huella

    End Function

    Function Registra_SPermiso(ByVal IdEmpleado1 As Integer) As String

        'Registra cuando se va de permiso
        Dim Retorno As Integer
        ' Records leaving on permission. It needs today's row and refuses while the first meal is
        ' open (ASR_SComer set, ASR_RComer empty); an open second meal does not block it. Only one
        ' permission exit is kept per day: a second call reports the stored time.
        Dim Huella As String
        Dim DiaEntrada As Date
        Dim Comer As Integer

        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        DiaEntrada = CDate(Date.Today & " " & TimeOfDay)
        Retorno = 0
        CmdAcc.CommandText = "SELECT ASR_Id,ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            Retorno = 1
        End While
        CnAcc.Close()
        If Retorno = 0 Then
            Huella = "AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE"
        Else

            Comer = 0
            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "# AND ASR_SComer IS NOT NULL AND ASR_RComer IS NULL;"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read

                Comer = 1
            End While
            CnAcc.Close()

            If Comer = 1 Then
                Huella = "PRIMERO REGISTRE SU REGRESO DE COMER"
            Else
                Dim YaRegistro As Integer = 0
                Dim DiaSalidaComer1 As Date
                CnAcc.Open()
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = "SELECT ASR_Id,ASR_SPermiso FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "# AND ASR_SPermiso IS NOT NULL"
                DrAcc = CmdAcc.ExecuteReader
                While DrAcc.Read
                    ' The IS NOT NULL filter already excludes Null; the Trim test also skips a
                    ' stored empty string, which CDate could not convert.
                    If Trim(DrAcc("ASR_SPermiso").ToString()) <> "" Then
                        YaRegistro = 1
                        DiaSalidaComer1 = CDate(Format(CDate(DrAcc("ASR_SPermiso").ToString), "dd/MM/yyyy HH:mm:ss"))
                    End If
                End While
                CnAcc.Close()

                If YaRegistro = 0 Then
                    CnAcc.Open()
                    CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_SPermiso='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
                    CmdAcc.ExecuteNonQuery()
                    CnAcc.Close()
                    Huella = "REGRESE PRONTO,HORA DE SALIDA:" & DiaEntrada
                Else
                    Huella = "YA HABIA REGISTRADO SU SALIDA DE PERMISO A LAS " & DiaSalidaComer1

                End If
            End If
        End If
        Return Huella

    End Function

    Function Registra_RPermiso(ByVal IdEmpleado1 As Integer) As String

        ' Records the return from permission, which needs ASR_SPermiso set and ASR_RPermiso still
        ' empty; no minimum time applies, unlike the meal returns.
        Dim Diax As Date
        Dim Huella As String
        Dim Existe As Integer

        ' Diax is now without fractions of a second; its date selects the row in the UPDATE and
        ' its value appears in the message.
        Diax = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")


        Existe = 0

        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "SELECT ASR_Id,ASR_SPermiso FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "# AND ASR_SPermiso IS NOT NULL"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read

            Existe = 1

        End While
        CnAcc.Close()

        If Existe = 0 Then
            Huella = "AUN NO HA REGISTRADO SU SALIDA DE PERMISO,VERIFIQUE"
        Else
            Dim HoraRegresoPermiso As Date

            Existe = 0
            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id,ASR_RPermiso FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "# AND ASR_RPermiso IS NOT NULL"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read

                Existe = 1
                HoraRegresoPermiso = CDate(Format(CDate(DrAcc("ASR_RPermiso").ToString), "dd/MM/yyyy HH:mm:ss"))

            End While
            CnAcc.Close()

            If Existe = 1 Then
                Huella = "YA HABIA REGISTRADO SU REGRESO DE PERMISO A LAS " & HoraRegresoPermiso
            Else
                CnAcc.Open()
                CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_RPermiso='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(Diax, "yyyy/MM/dd") & "#"
                ' Escribir receives the UPDATE text before the statement runs, so it gets the text
                ' even when the UPDATE then fails.
                Escribir("qq", "1", CmdAcc.CommandText)
                CmdAcc.ExecuteNonQuery()
                CnAcc.Close()
                Huella = "BIENVENIDO NUEVAMENTE HORA:" & Diax

            End If
        End If
        Return Huella

    End Function

    Function Registra_Salida(ByVal IdEmpleado1 As Integer) As String

        ' Records the exit only when the earlier punches are complete and the net time worked
        ' reaches the required minutes; every refusal sets Huella and jumps to ns_Registro without
        ' writing. The checks run in this order: exit already recorded, entry present, first meal
        ' pair, second pair when TE_Come is 2, open permission, then the time check.
        Dim DiaEntrada As Date
        Dim HoraEntrada, SalidaComer, RegresoComer, SalidaComer1, RegresoComer1, SPermiso, RPermiso As Date
        Dim DiaR, MinutosXTrabajar As Integer
        Dim MinutosTranscurridos, MinutosComida As Integer

        Dim Comer As Integer
        Dim Huella As String
        Dim Existe1, Dia As Integer

        Dim HoraSalidaX, DiaSalidaX As Date
        HoraSalidaX = DateTime.Now
        DiaEntrada = HoraSalidaX.ToString("dd/MM/yyyy HH:mm:ss")

        ' Weekday with vbMonday numbers Monday 1 through Sunday 7, so Dia = 7 means Sunday; this
        ' routine uses today's date where the others use DiaActual.
        Dia = Weekday(DateTime.Now, vbMonday)

        Existe1 = 0
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "SELECT ASR_Salida FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "# AND ASR_Salida IS NOT NULL"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            DiaSalidaX = CDate(Format(CDate(DrAcc("ASR_Salida").ToString), "dd/MM/yyyy HH:mm:ss"))
            Existe1 = 1

        End While
        CnAcc.Close()
        If Existe1 = 1 Then
            Huella = "YA HABIA REGISTRADO SU SALIDA A LAS " & DiaSalidaX.ToString
        Else

            CnAcc.Open()
            CmdAcc.Connection = CnAcc
            CmdAcc.CommandText = "SELECT ASR_Id,ASR_Entr FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "#"
            DrAcc = CmdAcc.ExecuteReader
            While DrAcc.Read
                DiaR = 1
            End While
            CnAcc.Close()
            If DiaR = 0 Then
                Huella = "AUN NO HA REGISTRADO SU ENTRADA,VERIFIQUE"
            Else

                ' 510 minutes (8:30) applies only when no type row is found; otherwise
                ' TE_HorasXTrabajar is parsed as HH:MM, so 09:00 gives 540 and 07:45 gives 465.
                MinutosXTrabajar = 510

                CnAcc.Open()
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = "SELECT TE_HorasXTrabajar,TE_Come FROM AS_TipoEmpleado INNER JOIN AS_Empleados ON AS_Empleados.AS_TipoEmpleado=AS_TipoEmpleado.TE_Id WHERE AS_Id=" & IdEmpleado1 & ";"
                DrAcc = CmdAcc.ExecuteReader

                While DrAcc.Read
                    MinutosXTrabajar = CDbl(Mid(DrAcc("TE_HorasXTrabajar").ToString, 1, 2)) * 60
                    MinutosXTrabajar = MinutosXTrabajar + CInt(Mid(DrAcc("TE_HorasXTrabajar").ToString, 4, 2))
                    Comer = CInt(DrAcc("TE_Come").ToString)

                End While
                CnAcc.Close()
                ' This override comes after the parse, so on Sunday with TEBodega 0 it replaces
                ' the type's value with 450 minutes (7:30).
                If Dia = 7 And TEBodega = 0 Then
                    MinutosXTrabajar = 450
                End If

                CnAcc.Open()
                CmdAcc.Connection = CnAcc
                CmdAcc.CommandText = "SELECT * FROM AS_Registros WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & DateTime.Now.ToString("yyyy/MM/dd") & "#"
                DrAcc = CmdAcc.ExecuteReader
                While DrAcc.Read
                    If Trim(DrAcc("ASR_Entr").ToString) <> "" Then
                        HoraEntrada = CDate(DrAcc("ASR_Entr").ToString)
                        HoraEntrada = HoraEntrada.ToString("dd/MM/yyyy HH:mm:ss")
                    End If

                    If Trim(DrAcc("ASR_SComer").ToString) <> "" Then
                        SalidaComer = CDate(Format(CDate(DrAcc("ASR_SComer").ToString), "dd/MM/yyyy HH:mm:ss"))

                    End If
                    If Trim(DrAcc("ASR_RComer").ToString) <> "" Then
                        RegresoComer = CDate(DrAcc("ASR_RComer").ToString)
                        RegresoComer = RegresoComer.ToString("dd/MM/yyyy HH:mm:ss")
                    End If

                    If Trim(DrAcc("ASR_SComer1").ToString) <> "" Then
                        SalidaComer1 = CDate(Format(CDate(DrAcc("ASR_SComer1").ToString), "dd/MM/yyyy HH:mm:ss"))

                    End If
                    If Trim(DrAcc("ASR_RComer1").ToString) <> "" Then
                        RegresoComer1 = CDate(DrAcc("ASR_RComer1").ToString)
                        RegresoComer1 = RegresoComer1.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                    If Trim(DrAcc("ASR_SPermiso").ToString) <> "" Then
                        SPermiso = CDate(DrAcc("ASR_SPermiso").ToString)
                        SPermiso = SPermiso.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                    If Trim(DrAcc("ASR_RPermiso").ToString) <> "" Then
                        RPermiso = CDate(DrAcc("ASR_RPermiso").ToString)
                        RPermiso = RPermiso.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                End While
                CnAcc.Close()

                If SalidaComer = CDate("#12:00:00 AM#") Then
                    Huella = "AUN NO HA REGISTRADO SU SALIDA A COMER"
                ElseIf RegresoComer = CDate("#12:00:00 AM#") Then
                    Huella = "AUN NO HA REGISTRADO SU REGRESO DE COMER"
                Else
                    ' Only Comer 2 requires the second meal pair; for any other value that pair is
                    ' neither required nor subtracted.
                    If Comer = 2 Then
                        If SalidaComer1 = CDate("#12:00:00 AM#") Then
                            Huella = "AUN NO HA REGISTRADO SU SEGUNDA SALIDA A COMER"
                            GoTo ns_Registro
                        ElseIf RegresoComer1 = CDate("#12:00:00 AM#") Then
                            Huella = "AUN NO HA REGISTRADO SU SEGUNDO REGRESO DE COMER"
                            GoTo ns_Registro
                        End If
                    End If
                    If SPermiso <> CDate("#12:00:00 AM#") And RPermiso = CDate("#12:00:00 AM#") Then
                        Huella = "AUN NO HA REGISTRADO SU REGRESO DE PERMISO"
                    Else
                        ' Worked minutes are entry to now minus the meal breaks; time out on
                        ' permission is not subtracted. Example: entry 09:00, meal 14:00 to 14:45,
                        ' punch at 18:30 gives 570 − 45 = 525, enough for 510; at 18:10 it gives
                        ' 505, and the message shows 08:30:00 required, 08:25:00 worked and
                        ' 00:05:00 missing.
                        MinutosTranscurridos = DateDiff(DateInterval.Minute, HoraEntrada, DiaEntrada)
                        ' When the meal columns were prefilled at entry both times equal the entry
                        ' time, so MinutosComida is 0.
                        MinutosComida = DateDiff(DateInterval.Minute, SalidaComer, RegresoComer)
                        If Comer = 2 Then
                            MinutosComida = MinutosComida + DateDiff(DateInterval.Minute, SalidaComer1, RegresoComer1)
                        End If
                        If (MinutosTranscurridos - MinutosComida) < MinutosXTrabajar Then
                            Huella = "AUN NO PUEDE REGISTRAR SALIDA,HORAS X TRABAJAR " & TimeSpan.FromMinutes(MinutosXTrabajar).ToString & " HRS." & vbCrLf & "HORAS TRABAJADAS " & TimeSpan.FromMinutes(MinutosTranscurridos - MinutosComida).ToString & " HRS." & vbCrLf & "TIEMPO FALTANTE " & TimeSpan.FromMinutes(MinutosXTrabajar - (MinutosTranscurridos - MinutosComida)).ToString & " HRS."
                            GoTo ns_Registro
                        End If
                        CnAcc.Open()
                        CmdAcc.Connection = CnAcc
                        CmdAcc.CommandText = "UPDATE AS_Registros SET ASR_Salida='" & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & "' WHERE ASR_IdEmp=" & IdEmpleado1 & " AND ASR_Fecha=#" & Format(DiaEntrada, "yyyy/MM/dd") & "#"
                        CmdAcc.ExecuteNonQuery()
                        CnAcc.Close()
                        Huella = "HASTA LUEGO HORA:" & DiaEntrada
                    End If
                End If
            End If
        End If
' Every refusal from the nested checks jumps here with Huella already holding its message.
ns_Registro:
        Return Huella

    End Function

#End Region

    'Funcion para  cargar todos o actuales
    Sub CargaR_Anteriores()
        ' Uploads rows dated before today that still have ASR_Subir=1, skipping employees of type
        ' 6, so rows not uploaded on their own day are sent on a later run. Empty timestamps go as
        ' empty strings and filled ones are rewritten as yyyy-MM-dd HH:mm:ss text; the row's own
        ' ASR_Fecha is sent as the date.
        Dim Entrada, SComer, RComer, SComer1, RComer1, SPermiso, RPermiso, Salida As String

        CnAcc.Open()
        CmdAcc.Connection = CnAcc

        CmdAcc.CommandText = "SELECT * FROM AS_Registros INNER JOIN AS_Empleados ON AS_Empleados.AS_Id=AS_Registros.ASR_IdEmp WHERE ASR_Subir=1  AND ASR_Fecha<#" & Format(Now, "yyyy/MM/dd") & "# AND AS_TipoEmpleado<>6"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            Entrada = "" : SComer = "" : RComer = "" : SComer1 = "" : RComer1 = "" : SPermiso = "" : RPermiso = "" : Salida = ""
            If Trim(DrAcc("ASR_Entr").ToString) <> "" Then
                Entrada = Format(CDate(DrAcc("ASR_Entr").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_SComer").ToString) <> "" Then
                SComer = Format(CDate(DrAcc("ASR_SComer").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_RComer").ToString) <> "" Then
                RComer = Format(CDate(DrAcc("ASR_RComer").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            If Trim(DrAcc("ASR_SComer1").ToString) <> "" Then
                SComer1 = Format(CDate(DrAcc("ASR_SComer1").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_RComer1").ToString) <> "" Then
                RComer1 = Format(CDate(DrAcc("ASR_RComer1").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            If Trim(DrAcc("ASR_SPermiso").ToString) <> "" Then
                SPermiso = Format(CDate(DrAcc("ASR_SPermiso").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_RPermiso").ToString) <> "" Then
                RPermiso = Format(CDate(DrAcc("ASR_RPermiso").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            If Trim(DrAcc("ASR_Salida").ToString) <> "" Then
                Salida = Format(CDate(DrAcc("ASR_Salida").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            Dim Valor As Integer
            ' Each row makes its own server call while the local reader stays open; the flag is
            ' then cleared through ACn, a different connection object from CnAcc, which feeds the
            ' reader.
            Valor = SP_CargaRegistro(DrAcc("ASR_IdEmp").ToString, Entrada, SComer, RComer, SComer1, RComer1, SPermiso, RPermiso, Salida, Format(CDate(DrAcc("ASR_Fecha").ToString), "yyyy-MM-dd"), DrAcc("ASR_Retardo").ToString)

            ' As in CargaR_Registros, only an Idd of 1 marks the row as uploaded, so a row whose
            ' upload failed or returned 0 is sent again by the next run.
            If Valor = 1 Then
                ' The UPDATE clears ASR_DiaActual as well as ASR_Subir. None of the punch routines
                ' sets ASR_Subir back to 1, so once cleared the row is not selected again by
                ' either loader even if later punches change it.
                AbrirRecordset("UPDATE AS_Registros SET ASR_Subir=0,ASR_DiaActual=0 WHERE ASR_IdEmp=" & DrAcc("ASR_IdEmp").ToString & " AND ASR_Fecha=#" & Format(CDate(DrAcc("ASR_Fecha").ToString), "yyyy-MM-dd") & "#")
                ACn.Close()
            End If
        End While
        CnAcc.Close()

    End Sub

    Sub CargaR_Registros()
        ' Same upload as CargaR_Anteriores but for today's rows only; it sends today's date
        ' instead of ASR_Fecha, which agrees because the query selects only today.
        Dim Entrada, SComer, RComer, SComer1, RComer1, SPermiso, RPermiso, Salida As String

        CnAcc.Open()
        CmdAcc.Connection = CnAcc

        CmdAcc.CommandText = "SELECT * FROM AS_Registros INNER JOIN AS_Empleados ON AS_Empleados.AS_Id=AS_Registros.ASR_IdEmp WHERE ASR_Subir=1  AND ASR_Fecha=#" & Format(Now, "yyyy/MM/dd") & "# AND AS_TipoEmpleado<>6"
        DrAcc = CmdAcc.ExecuteReader
        While DrAcc.Read
            Entrada = "" : SComer = "" : RComer = "" : SComer1 = "" : RComer1 = "" : SPermiso = "" : RPermiso = "" : Salida = ""
            If Trim(DrAcc("ASR_Entr").ToString) <> "" Then
                Entrada = Format(CDate(DrAcc("ASR_Entr").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_SComer").ToString) <> "" Then
                SComer = Format(CDate(DrAcc("ASR_SComer").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_RComer").ToString) <> "" Then
                RComer = Format(CDate(DrAcc("ASR_RComer").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            If Trim(DrAcc("ASR_SComer1").ToString) <> "" Then
                SComer1 = Format(CDate(DrAcc("ASR_SComer1").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_RComer1").ToString) <> "" Then
                RComer1 = Format(CDate(DrAcc("ASR_RComer1").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            If Trim(DrAcc("ASR_SPermiso").ToString) <> "" Then
                SPermiso = Format(CDate(DrAcc("ASR_SPermiso").ToString), "yyyy-MM-dd HH:mm:ss")
            End If

            If Trim(DrAcc("ASR_RPermiso").ToString) <> "" Then
                RPermiso = Format(CDate(DrAcc("ASR_RPermiso").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            If Trim(DrAcc("ASR_Salida").ToString) <> "" Then
                Salida = Format(CDate(DrAcc("ASR_Salida").ToString), "yyyy-MM-dd HH:mm:ss")
            End If
            Dim Valor As Integer
            Valor = SP_CargaRegistro(DrAcc("ASR_IdEmp").ToString, Entrada, SComer, RComer, SComer1, RComer1, SPermiso, RPermiso, Salida, Format(Now, "yyyy-MM-dd"), DrAcc("ASR_Retardo").ToString)

            If Valor = 1 Then
                AbrirRecordset("UPDATE AS_Registros SET ASR_Subir=0,ASR_DiaActual=0 WHERE ASR_IdEmp=" & DrAcc("ASR_IdEmp").ToString & " AND ASR_Fecha=#" & Format(Now, "yyyy-MM-dd") & "#")
                ACn.Close()
            End If

        End While
        CnAcc.Close()

    End Sub

    Function SP_CargaRegistro(ByVal IdEmp As Long, ByVal HoraEnt As String, ByVal HoraSComer As String, ByVal HoraRComer As String, ByVal HoraSComer1 As String,
         ByVal HoraRComer1 As String, ByVal HoraSPermiso As String, ByVal HoraRPermiso As String, ByVal HoraSalida As String, ByVal FechaReg As String, ByVal Retardo1 As Integer) As Integer
        ' Calls the Insertar_Registros1 procedure with the employee, date, eight punch texts and
        ' the lateness flag, and returns the procedure's Idd output. Any exception shows a message
        ' box and returns 0, which the callers treat like any result other than 1. IdTurno is
        ' always 1 and IdTienda comes from NTienda.
        Dim N_Retorno As Integer

        Cmd.CommandType = CommandType.StoredProcedure
        ' Cmd is shared, so clearing here drops the parameters left by the previous upload before
        ' this call's are added.
        Cmd.Parameters.Clear()
        Try
            Cmd.CommandText = "Insertar_Registros1"
            Cmd.Parameters.AddWithValue("id_Empleado", IdEmp)
            Cmd.Parameters("id_Empleado").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Fecha", FechaReg)
            Cmd.Parameters("Fecha").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Hora_Entrada", HoraEnt)
            Cmd.Parameters("Hora_Entrada").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("S_Comer", HoraSComer)
            Cmd.Parameters("S_Comer").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("R_Comer", HoraRComer)
            Cmd.Parameters("R_Comer").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("S_Comer1", HoraSComer1)
            Cmd.Parameters("S_Comer1").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("R_Comer1", HoraRComer1)
            Cmd.Parameters("R_Comer1").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("S_Permiso", HoraSPermiso)
            Cmd.Parameters("S_Permiso").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("R_Permiso", HoraRPermiso)
            Cmd.Parameters("R_Permiso").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Salida", HoraSalida)
            Cmd.Parameters("Salida").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("IdTurno", 1)
            Cmd.Parameters("IdTurno").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("IdTienda", NTienda)
            Cmd.Parameters("IdTienda").Direction = ParameterDirection.Input
            ' Idd is declared Output; the 0 given here only sets the parameter's type, and the
            ' procedure's value is read after ExecuteNonQuery.
            Cmd.Parameters.AddWithValue("Idd", 0)
            Cmd.Parameters("Idd").Direction = ParameterDirection.Output
            Cmd.Parameters.AddWithValue("RetardoX", Retardo1)
            Cmd.Parameters("RetardoX").Direction = ParameterDirection.Input
            Cn.Open()
            Cmd.Connection = Cn
            Cmd.ExecuteNonQuery()

            ' A DBNull output becomes an empty string, CLng then throws, and the catch returns 0.
            N_Retorno = CLng(Cmd.Parameters("Idd").Value.ToString)
            Cn.Close()
        Catch ex As Exception
            Cn.Close()
            ' In Visual Basic a Catch block fills Err from the caught exception, so
            ' Err.Description carries its message.
            MsgBox(Err.Number.ToString & " " & Err.Description)

            N_Retorno = 0
        End Try
        ' The type is restored to Text on both paths because Agregar reuses Cmd for plain SELECT
        ' statements, which would otherwise be sent as procedure names.
        Cmd.CommandType = CommandType.Text
        Return N_Retorno

    End Function

End Module
