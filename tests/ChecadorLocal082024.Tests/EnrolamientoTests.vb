Imports System.IO
Imports DPUruNet

''' <summary>The enrolment form, with fingers put on the simulated reader as PNG images in Lector.</summary>
Public Class EnrolamientoTests
    Inherits Entorno

    ''' <summary>
    ''' Count of images put on the reader by this test instance; it only grows, so each image gets a
    ''' new file name, and the four-digit padding keeps name order equal to number order up to 9999.
    ''' </summary>
    Private Puestas As Integer

    ''' <summary>
    ''' The base constructor has already run and reset the databases. Emptying Lector here means no
    ''' image left by an earlier test can be read as a scan in this one.
    ''' </summary>
    Sub New()
        Directory.CreateDirectory("Lector")
        For Each Archivo In Directory.GetFiles("Lector")
            File.Delete(Archivo)
        Next
    End Sub

    ''' <summary>A finger: grey noise drawn from Semilla.</summary>
    Private Shared Function Dedo(ByVal Semilla As Integer) As Bitmap
        ' A Random built from a fixed seed gives the same sequence each time, so Dedo(Semilla)
        ' always draws the same 32×32 image. Huella relies on this to rebuild the expected print.
        Dim Azar As New Random(Semilla), Imagen As New Bitmap(32, 32)
        For Y = 0 To 31
            For X = 0 To 31
                ' Next(256) yields 0 to 255, and the same value goes into R, G and B, so every
                ' pixel is grey.
                Dim Gris = Azar.Next(256)
                Imagen.SetPixel(X, Y, Color.FromArgb(Gris, Gris, Gris))
            Next
        Next
        Return Imagen
    End Function

    ''' <summary>
    ''' The image is saved under a .tmp name and then renamed, so a file with the .png name only
    ''' appears once it has been fully written.
    ''' </summary>
    Private Sub Poner(ByVal Semilla As Integer, ByVal Veces As Integer)
        For I = 1 To Veces
            Puestas += 1
            Dedo(Semilla).Save("Lector/" & Puestas & ".tmp", Imaging.ImageFormat.Png)
            ' For example, when Puestas is 7, "Lector/7.tmp" becomes "Lector/0007.png".
            File.Move("Lector/" & Puestas & ".tmp", "Lector/" & Puestas.ToString("0000") & ".png")
        Next
    End Sub

    ''' <summary>The print of a finger as the reader's features give it.</summary>
    Private Shared Function Huella(ByVal Semilla As Integer) As String
        ' The image is rebuilt from the same seed, and its red channel is copied row by row into a
        ' 1024-byte raw view. Because the image is grey, red equals the grey value.
        Dim Imagen = Dedo(Semilla), Vista As New Fid.Fiv With {.Width = 32, .Height = 32, .RawImage = New Byte(1023) {}}
        For I = 0 To 1023
            Vista.RawImage(I) = Imagen.GetPixel(I Mod 32, I \ 32).R
        Next
        Dim Captura As New Fid
        Captura.Views.Add(Vista)
        ' The ANSI feature set is serialized to XML, which is the form the asserts compare against
        ' the stored print columns.
        Return Fmd.SerializeXml(FeatureExtraction.CreateFmdFromFid(Captura, Constants.Formats.Fmd.ANSI).Data)
    End Function

    <Fact>
    Sub EnrolaLosDiezDedosYGuardaAlEmpleado()
        Dim F = Proyecto.Forms.Frm_TrabajadoresAlta
        F.Show()
        ' The buttons are listed in finger order. BlueViolet is the colour each one is expected to
        ' show before its finger is enrolled.
        Dim Dedos = {F.Btn_1, F.Btn_2, F.Btn_3, F.Btn_4, F.Btn_5, F.Btn_6, F.Btn_7, F.Btn_8, F.Btn_9, F.Btn_10}
        For I = 0 To 9
            Assert.Equal(Color.BlueViolet, Dedos(I).BackColor)
            ' At I=1, Btn_1 is already green, so clicking it opens the deletion question that
            ' Mensajes(0) later checks.
            If I = 1 Then
                ' Declining to delete an enrolled finger leaves the next scans to the selected one.
                Respuesta = DialogResult.No
                F.Btn_1.PerformClick()
                Respuesta = DialogResult.Yes
            End If
            Poner(I + 1, 4)
            Dim Boton = Dedos(I)
            Esperar(Function() Boton.BackColor = Color.Green)
        Next
        F.TextBox1.Text = "Maria"
        F.TextBox2.Text = "Diaz"
        F.TextBox3.Text = "Soto"
        ' A CURP one letter too long is refused by the server: nothing is saved and the form keeps its data.
        F.TextBox5.Text = "DISM900101MDFZTR01X"
        F.ComboBox1.SelectedIndex = 1
        F.C1.SelectedIndex = 0
        Using Foto As New Bitmap(8, 8)
            Foto.Save("foto.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        F.PictureBox2.Image = Image.FromFile("foto.jpg")
        F.Button13.PerformClick()
        ' MySQL returns COUNT(*) as a 64-bit integer, hence the 0L.
        Assert.Equal(0L, Central("SELECT COUNT(*) FROM NS_Empleados"))
        Assert.Equal("Maria", F.TextBox1.Text)
        F.TextBox5.Text = "DISM900101MDFZTR01"
        F.Button13.PerformClick()

        ' The query only matches if the typed names were saved in upper case and the employee's
        ' clave equals the new id. It also checks that type, pay type and status are all 1.
        Dim Id = CInt(Central("SELECT DQId_Empleado FROM NS_Empleados WHERE DQNombre='MARIA' AND DQAPaterno='DIAZ' AND DQClaveEmp=DQId_Empleado AND DQTipo_Empleado=1 AND DQId_TipoPago=1 AND DQStatus=1"))
        Assert.Equal("¿DESEA ELIMINAR LA HUELLA DEL DEDO MEÑIQUE IZQUIERDO?", Mensajes(0))
        Assert.Contains("Data too long for column 'CURP'", Mensajes(1))
        ' Skip(2) holding exactly one message means no box opened after the successful save. The
        ' message and the id are joined with no space.
        Assert.Equal({"Se ha registrado el empleado con clave" & Id}, Mensajes.Skip(2))
        ' Central takes @p0 as a parameter, while Local has no parameters, so the local query
        ' below is built by concatenation.
        Assert.Equal(Huella(10), Central("SELECT NSH_Huella10 FROM NS_Huellas WHERE NSH_IdEmpleado=@p0", Id))
        Assert.Equal(Huella(1), Local("SELECT AS_Huella1 FROM AS_Empleados WHERE AS_Status=1 AND AS_CveEmp='" & Id & "' AND AS_Id=" & Id))
        Assert.True(File.Exists("C:\Empleados\" & Id & ".jpg"))

        Dim P = Proyecto.Forms.Frm_Principal
        P.Show()
        P.TextBox1.Text = Id.ToString
        ' Salir runs the box's lost-focus handling, as a Tab would, before the entry button is
        ' pressed.
        Salir(P.TextBox1)
        P.Btn_Entrada.PerformClick()
        Assert.StartsWith("BIENVENIDO HORA:", P.Label2.Text)
    End Sub

    <Fact>
    Sub ElMismoDedoEnOtroDedoSeRechazaYElLectorSeLiberaAlCerrar()
        Dim F = Proyecto.Forms.Frm_TrabajadoresAlta
        F.Show()
        Poner(1, 4)
        Esperar(Function() F.Btn_1.BackColor = Color.Green)
        ' The same seed is put on the reader again while the next finger is selected, so the print
        ' matches one already enrolled on Btn_1.
        Poner(1, 4)
        Esperar(Function() F.Label1.Text = "La huella ingresada ya esta registrada en otro dedo,verifique")
        Assert.Equal(Color.BlueViolet, F.Btn_2.BackColor)
        ' The refused print is not kept: once the first finger is deleted, it enrols there again.
        F.Btn_1.PerformClick()
        F.Btn_1.PerformClick()
        Poner(1, 4)
        Esperar(Function() F.Btn_1.BackColor = Color.Green)

        ' A form is fetched again after Close and shown. Seed 2 enrolling on Btn_1 within
        ' Esperar's 30 seconds is what shows the reader works once more.
        F.Close()
        F = Proyecto.Forms.Frm_TrabajadoresAlta
        F.Show()
        Poner(2, 4)
        Esperar(Function() F.Btn_1.BackColor = Color.Green)
    End Sub

    <Fact>
    Sub LaHuellaDeUnEmpleadoActivoSeRechaza()
        ' Employee 9 is active and has Huella(5) in all ten print columns, so seed 5 matches one
        ' of its prints.
        Empleado(9, "E9", 1, Huella(5))
        Dim F = Proyecto.Forms.Frm_TrabajadoresAlta
        F.Show()
        Poner(5, 4)
        Esperar(Function() Mensajes.Contains("El dedo ingresado pertenece a E9 ANA"))
        Assert.Equal(Color.BlueViolet, F.Btn_1.BackColor)
        Assert.Equal("4", F.Label1.Text)
        ' A different seed gives a print that matches no one, and it enrols on the first finger.
        Poner(6, 4)
        Esperar(Function() F.Btn_1.BackColor = Color.Green)
    End Sub
End Class
