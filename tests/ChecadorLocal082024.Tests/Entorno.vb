Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts as Sub Main does (Inicio.Configurar), on a local store made anew from
''' db/local.sql and a central NominasSis with no employees or records. The message boxes the
''' program opens are answered by a timer (Respuesta, Yes by default) and their texts kept in Mensajes.
''' </summary>
Public MustInherit Class Entorno
    Implements IDisposable

    ''' <summary>
    ''' SQLite in WAL mode keeps the -wal and -shm files next to the store. They are deleted with
    ''' the store so no leftover journal mixes into the fresh database.
    ''' </summary>
    Protected Const Almacen As String = "C:\Welrevia.Net\Checador\WelreviaAsistencias.mdb"
    ''' <summary>
    ''' Filled by Reloj_Tick in the order the boxes appear; tests index it or compare it as a whole
    ''' sequence.
    ''' </summary>
    Protected ReadOnly Mensajes As New List(Of String)
    ''' <summary>
    ''' Read at each tick, so a test sets it before the click that opens a box and restores Yes
    ''' afterwards.
    ''' </summary>
    Protected Respuesta As DialogResult = DialogResult.Yes
    ''' <summary>
    ''' A Windows Forms timer only ticks while messages are pumped, for example inside a modal box's
    ''' loop or Esperar's DoEvents. Boxes are therefore answered within about 50 ms of appearing.
    ''' </summary>
    Private WithEvents Reloj As New Windows.Forms.Timer With {.Interval = 50}

    Sub New()
        ' Relative paths such as "Lector" and "foto.jpg" resolve from the test output folder.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Inicio.Configurar()
        For Each Archivo As String In {Almacen, Almacen & "-wal", Almacen & "-shm"}
            File.Delete(Archivo)
        Next
        ' Opening a connection to the deleted path creates an empty store, and then the script
        ' from db/local.sql is run on it as a single command text.
        Using Base As New SqliteConnection("Data Source=" & Almacen & ";Journal Mode=WAL")
            Base.Open()
            Using Cmd As New SqliteCommand(File.ReadAllText(Raiz("db/local.sql")), Base)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        For Each Tabla As String In {"NS_Empleados", "NS_Huellas", "NS_HorariosTrab", "NS_Registros", "NS_Incapacidades", "NS_SolicitudPago"}
            Central("DELETE FROM " & Tabla)
        Next
        ' Installing a Windows Forms context on the test thread makes posted continuations run on
        ' this thread whenever messages are pumped.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Reloj.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList because closing a form removes it from that collection
        ' while the loop runs.
        For Each Forma As Form In Application.OpenForms.Cast(Of Form).ToList()
            Forma.Close()
        Next
        Reloj.Dispose()
        ' The shared connections are closed before the next test's constructor deletes and
        ' rebuilds the store.
        CnAcc.Close()
        ACn.Close()
        Cn.Close()
        CnMsql.Close()
    End Sub

    Private Sub Reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Reloj.Tick
        For Each Forma As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Boxes are found by their runtime type name. Their text is read from the private
            ' field msgbox_text by reflection, and setting DialogResult ends the modal box with
            ' the chosen answer.
            If Forma.GetType().Name = "MessageBoxForm" Then
                Mensajes.Add(CStr(Forma.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Forma)))
                Forma.DialogResult = Respuesta
            End If
        Next
    End Sub

    ''' <summary>
    ''' Raiz walks up from the output folder until the relative path exists. TrimEnd removes the
    ''' trailing separator so that GetDirectoryName moves up one level; for example, "/r/bin/Debug/"
    ''' becomes "/r/bin". If nothing is found, the parent of the root is Nothing and Path.Combine
    ''' throws, so the loop does not run forever.
    ''' </summary>
    Protected Shared Function Raiz(ByVal Relativo As String) As String
        Dim Carpeta As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(Carpeta, Relativo))
            Carpeta = Path.GetDirectoryName(Carpeta.TrimEnd("/"c))
        End While
        Return Path.Combine(Carpeta, Relativo)
    End Function

    ''' <summary>
    ''' Each call opens its own connection and returns the first column of the first row, or Nothing
    ''' when there are no rows. SQLite integers come back as Long.
    ''' </summary>
    Protected Shared Function Local(ByVal Sql As String) As Object
        Using Base As New SqliteConnection("Data Source=" & Almacen & ";Journal Mode=WAL")
            Base.Open()
            Using Cmd As New SqliteCommand(Sql, Base)
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Protected Shared Function Central(ByVal Sql As String, ParamArray Valores() As Object) As Object
        Using Base As New MySqlConnection(CadConex)
            Base.Open()
            Using Cmd As New MySqlCommand(Sql, Base)
                For I As Integer = 0 To Valores.Length - 1
                    Cmd.Parameters.AddWithValue("@p" & I, Valores(I))
                Next
                Return Cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>An active employee of type Tipo in the local store.</summary>
    Protected Shared Sub Empleado(ByVal Id As Integer, ByVal Clave As String, ByVal Tipo As Integer, Optional ByVal Huella As String = "")
        ' Range(1,10) builds the column list AS_Huella1 through AS_Huella10 and ten quoted copies
        ' of Huella; with the default, all ten are ''. The name ANA LOPEZ RUIZ and status 1 are
        ' what the form tests expect to find.
        Local("INSERT INTO AS_Empleados(AS_Id,AS_Nombre,AS_Paterno,AS_Materno,AS_CveEmp,AS_TipoEmpleado,AS_Status,AS_Empresa," &
              String.Join(",", Enumerable.Range(1, 10).Select(Function(I) "AS_Huella" & I)) & ")VALUES(" & Id & ",'ANA','LOPEZ','RUIZ','" & Clave & "'," & Tipo & ",1,1," &
              String.Join(",", Enumerable.Range(1, 10).Select(Function(I) "'" & Huella & "'")) & ")")
    End Sub

    ''' <summary>An active employee of the store on the central server, with prints, photo (unless ConFoto is False) and two schedule rows; its id.</summary>
    Protected Shared Function EmpleadoCentral(ByVal Clave As String, ByVal Tipo As Integer, Optional ByVal ConFoto As Boolean = True) As Integer
        Dim Foto As New MemoryStream
        Using Imagen As New Bitmap(8, 8)
            ' An 8×8 blank bitmap is encoded as JPEG in memory. Its bytes are the photo, or DBNull
            ' when ConFoto is False.
            Imagen.Save(Foto, Imaging.ImageFormat.Jpeg)
        End Using
        Central("INSERT INTO NS_Empleados(DQId_Empresa,DQNombre,DQAPaterno,DQAMaterno,DQClaveEmp,DQTipo_Empleado,DQId_TipoPago,DQCurp,DQImagen,DQStatus)VALUES(1,'LUIS','PEREZ','GOMEZ',@p0,@p1,1,'PEGL800101HDFRMS09',@p2,1)", Clave, Tipo, If(ConFoto, CObj(Foto.ToArray()), DBNull.Value))
        ' The id is read back by clave, so each test gives its server employees distinct claves.
        Dim Id As Integer = CInt(Central("SELECT DQId_Empleado FROM NS_Empleados WHERE DQClaveEmp=@p0", Clave))
        Central("INSERT INTO NS_Huellas(NSH_IdEmpleado,NSH_Huella1)VALUES(@p0,'H1')", Id)
        ' The two rows fill the table's columns in order: employee, day 1 at 09:00, and day 2 at
        ' 10:00.
        Central("INSERT INTO NS_HorariosTrab VALUES(@p0,1,'09:00:00'),(@p0,2,'10:00:00')", Id)
        Return Id
    End Function

    ''' <summary>Leaving a box, as the user's Tab does.</summary>
    Protected Shared Sub Salir(ByVal Caja As Control)
        ' The protected OnLostFocus is invoked by reflection, so LostFocus handlers run without
        ' focus actually moving.
        GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Caja, {EventArgs.Empty})
    End Sub

    Protected Shared Sub DobleClic(ByVal Rejilla As DataGridView, ByVal Fila As Integer)
        ' The cell in column 0 of row Fila is passed to the protected OnCellDoubleClick, which
        ' raises the grid's double-click handlers.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Rejilla, {New DataGridViewCellEventArgs(0, Fila)})
    End Sub

    Protected Shared Sub Esperar(ByVal Condicion As Func(Of Boolean))
        ' Esperar pumps messages every 20 ms for up to 30 seconds so timers and UI work can
        ' advance. The final Assert checks the condition again, so a timeout fails the test.
        Dim Limite As Date = Now.AddSeconds(30)
        While Not Condicion() AndAlso Now < Limite
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Assert.True(Condicion())
    End Sub

    Protected Shared Function Hace(ByVal Minutos As Integer) As String
        ' Returns the time Minutos ago in MySQL's datetime text; for example, 90 at 10:00 gives
        ' the same day at "08:30:00".
        Return Now.AddMinutes(-Minutos).ToString("yyyy-MM-dd HH:mm:ss")
    End Function
End Class
